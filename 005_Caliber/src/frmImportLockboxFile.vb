' A dialog that sends a lockbox file to the Task Agent service as an import for one scheduled job,
' with an optional preview first. On load it fetches the scheduled job, fills the lockbox controls
' from its first job configuration, and restores the per-job "use today as posting date" flag from
' local settings, which are written back on close. Continue validates the path and builds one
' request holding the job id, template id, optional posting date and file path. If preview is
' ticked, a progress-reporting worker reads the transactions, matches unit accounts, contacts and
' clients, and shows the resulting table in a modal preview. The click handler pumps messages
' until that finishes, then starts the upload worker only when preview is off or the preview was
' accepted; the upload worker syncs the server's lockbox config and uploads the file.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports DataImport
Imports Caliber.Common_Objects
Imports Caliber.CommonClasses
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports Integrations

Public Class frmImportLockboxFile
    ''' <summary>
    ''' Passed to CommonFunctions.GetIntegrationPartner in the constructor; that partner's BaseUrl
    ''' and Token configure the Task Agent client used for every server call here.
    ''' </summary>
    Private Const INTEGRATION_PARTNER_ID As Integer = 3

    ''' <summary>
    ''' The job whose configuration is read in Load and PostLockboxFile, and which is sent in every
    ''' import request.
    ''' </summary>
    Private _scheduledJobId As Integer
    Private ReadOnly _fileTemplateId As Integer
    ''' <summary>
    ''' Upload worker: DoWork posts the file on a pool thread, and RunWorkerCompleted restores the
    ''' form and reports the outcome on the UI thread.
    ''' </summary>
    Private WithEvents _worker As New BackgroundWorker
    ''' <summary>
    ''' Preview worker. It reports progress so that ProgressChanged can drive the splash progress
    ''' dialog while the transactions are matched.
    ''' </summary>
    Private WithEvents _previewLockbox As New BackgroundWorker With {.WorkerReportsProgress = True}
    ''' <summary>
    ''' Set by the preview completion handler from the frmLockboxPreview result and read by
    ''' btnContinue_Click after the preview worker ends. It is reset to None after each click, so an
    ''' earlier OK cannot start a later upload.
    ''' </summary>
    Private _previewDlgResponse As DialogResult

    ''' <summary>
    ''' Stays Nothing until Load receives an OK response. FormClosing and the preview title both
    ''' allow for it being Nothing.
    ''' </summary>
    Private _scheduledJob As TaskAgent.Models.ScheduledJob
    Private _taskAgentClient As TaskAgentClient
    ''' <summary>
    ''' Per-job local settings keyed by scheduled job id. They are loaded once in the constructor
    ''' and saved on every close.
    ''' </summary>
    Private _settings As ImportLockboxSettings
    ''' <summary>
    ''' One tooltip is shared by both info icons, and the Disposed handler added in the constructor
    ''' disposes it together with the form.
    ''' </summary>
    Private ReadOnly _toolTip As New ToolTip()

    ''' <summary>
    ''' The client is built here, before the Load handler runs, because Load and both workers depend
    ''' on it.
    ''' </summary>
    Public Sub New(ByVal scheduledJobId As Integer, ByVal fileTemplateId As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' assign the file template id
        _scheduledJobId = scheduledJobId
        _fileTemplateId = fileTemplateId

        ' get the integration partner info
        Dim partner As IntegrationPartner = CommonFunctions.GetIntegrationPartner(INTEGRATION_PARTNER_ID)
        ' assign the task agent client
        _taskAgentClient = New TaskAgentClient(partner.BaseUrl, partner.Token)

        _settings = ImportLockboxSettings.Load
        AddHandler Disposed, Sub() _toolTip.Dispose()
    End Sub

    ''' <summary>
    ''' With Multiselect off only one path can be returned. Cancelling the dialog keeps any path
    ''' already in the text box.
    ''' </summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ' Every handler in this form follows the same pattern: log entry, start a stopwatch, log
        ' and rethrow any exception, and log the elapsed time in Finally, which also runs on an
        ' early Return.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim openfiledialog As New OpenFileDialog With {.Multiselect = False}
            If openfiledialog.ShowDialog = DialogResult.OK Then txtFilepath.EditValue = openfiledialog.FileName

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' Ticking the box enables the date editor and fills it with today's date if it is empty.
    ''' Unticking keeps whatever date is shown, but btnContinue_Click then ignores it because the
    ''' posting date is only sent while the box is ticked.
    ''' </summary>
    Private Sub chkUseTodayAsPostingDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseTodayAsPostingDate.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            dtPostingDate.Enabled = chkUseTodayAsPostingDate.Checked
            If dtPostingDate.Enabled And dtPostingDate.EditValue Is Nothing Then dtPostingDate.EditValue = Date.Today

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            DialogResult = DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' An empty string passes this check but is caught by File.Exists below, which returns
            ' False for an empty path.
            If txtFilepath.EditValue Is Nothing Then
                XtraMessageBox.Show("You must select a file to import.", "Request Imcomplete", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            Dim filepath = CType(txtFilepath.EditValue, String)
            If Not File.Exists(filepath) Then
                XtraMessageBox.Show($"The file you selected '{filepath} does not exist.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' The wait cursor and the disabled button stay in place until one of the
            ' RunWorkerCompleted handlers restores them. This prevents a second click from calling
            ' RunWorkerAsync on a worker that is still busy, which would throw
            ' InvalidOperationException.
            Cursor = Cursors.WaitCursor
            btnContinue.Enabled = False

            ' The file path travels beside the web request rather than inside it, because the
            ' client needs the path separately both to read the file for the preview and to upload
            ' it.
            Dim request = New LockboxImportRequestWithFile() With {
                    .WebRequest = New LockboxImportRequest With {
                        .ScheduledJobId = _scheduledJobId,
                        .FileTemplateId = _fileTemplateId
                    },
                    .Filepath = filepath
                }
            ' While the box is ticked, Date.Today is the default and is replaced by the editor's
            ' date when one is set; otherwise PostingDate is left unset. Example: ticked with the
            ' editor showing two days ago sends that earlier date, not today.
            If chkUseTodayAsPostingDate.Checked Then
                request.WebRequest.PostingDate = Date.Today
                If dtPostingDate.EditValue IsNot Nothing Then request.WebRequest.PostingDate = CType(dtPostingDate.EditValue, Date?)
            End If
            If chkPreview.EditValue = True Then
                ShowPreviewProgressDialog()
                _previewLockbox.RunWorkerAsync(request)
            End If
            ' ProgressChanged and RunWorkerCompleted are raised on the UI thread, so this loop
            ' pumps messages to let them and the modal preview run. The handler does not continue
            ' until the preview is closed. When no preview was started, IsBusy is False and the
            ' loop is skipped.
            While _previewLockbox.IsBusy
                Application.DoEvents()
            End While
            ' Upload when preview is off or the user accepted the preview. A failed or dismissed
            ' preview leaves the response as something other than OK, so nothing is uploaded, and
            ' the preview completion handler has already re-enabled the form.
            If chkPreview.EditValue = False Or _previewDlgResponse = DialogResult.OK Then
                _worker.RunWorkerAsync(request)
            End If
            _previewDlgResponse = DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the upload worker thread. It fetches the current job, brings the first
    ''' configuration's lockbox settings in line with the dialog values, and only then uploads the
    ''' file.
    ''' </summary>
    Private Sub PostLockboxFile(ByVal request As LockboxImportRequest, ByVal filepath As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent.Post", New Object() {request, filepath}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Get the current job config
            Dim lockboxConfig = _taskAgentClient.GetScheduledJobAsync(_scheduledJobId).Result.ScheduledJob.JobConfigurations(0).Lockbox

            ' The config is saved when any compared value differs, or whenever the server flag
            ' UseTodayAsPostingDate is True, since that flag is always cleared below. Example:
            ' server Description "A" with the text box showing "B" updates all three values and
            ' saves before the upload.
            If lockboxConfig IsNot Nothing AndAlso (lockboxConfig.UsePriorAccountNumbers <> chkUsePriorAccountNumbers.EditValue _
                    Or lockboxConfig.UseTodayAsPostingDate = True _
                    Or lockboxConfig.Description <> txtDescription.EditValue _
                    Or lockboxConfig.RunPaymentApplications <> chkRunApAfterPosting.EditValue) Then
                lockboxConfig.UsePriorAccountNumbers = chkUsePriorAccountNumbers.EditValue
                lockboxConfig.Description = txtDescription.EditValue
                lockboxConfig.RunPaymentApplications = chkRunApAfterPosting.EditValue
                lockboxConfig.UseTodayAsPostingDate = False

                ' Wait makes the save finish before the upload begins. If the save throws, the
                ' exception propagates and the upload is not attempted.
                _taskAgentClient.SaveLockboxConfig(lockboxConfig).Wait()
            End If

            ' The success the user sees depends only on whether this call, or any step above,
            ' throws.
            Dim uploadResponse = _taskAgentClient.UploadLockboxFileAsync(request, filepath).Result
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Each hover assigns the same text to the shared tooltip for this icon.
    ''' </summary>
    Private Sub pbPriorAccountConfigInfo_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pbPriorAccountConfigInfo.MouseHover
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim toolTip1 As ToolTip = _toolTip
            toolTip1.SetToolTip(pbPriorAccountConfigInfo, "Whether to use prior account numbers can only be changed in the Master Bank Setup.")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub pbDescriptionConfigInfo_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pbDescriptionConfigInfo.MouseHover
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim toolTip1 As ToolTip = _toolTip
            toolTip1.SetToolTip(pbDescriptionConfigInfo, "The description can only be changed in the Master Bank Setup.")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the per-job posting-date flag, but only when a job was loaded and its entry exists.
    ''' Load adds that entry only when the job has a lockbox config. The settings file is saved on
    ''' every close, including Cancel.
    ''' </summary>
    Private Sub frmImportLockboxFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' store the 'use today as posting date' setting
            If _scheduledJob IsNot Nothing AndAlso _settings.Jobs.ContainsKey(_scheduledJob.ScheduledJobId) Then
                _settings.Jobs(_scheduledJob.ScheduledJobId).UseTodayAsPostingDate = CBool(chkUseTodayAsPostingDate.EditValue)
            End If

            ' save the settings
            ImportLockboxSettings.Save(_settings)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' The argument is the LockboxImportRequestWithFile built in btnContinue_Click. An exception
    ''' rethrown here becomes e.Error in the completion handler.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _worker.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent.Post", New Object() {sender, e}, True)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            If e.Argument Is Nothing Then Throw New ArgumentNullException(NameOf(e.Argument))
            Dim req = CType(e.Argument, LockboxImportRequestWithFile)

            PostLockboxFile(req.WebRequest, req.Filepath)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The button and cursor are restored first, so the form is usable again
    ''' whatever the outcome.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles _worker.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            btnContinue.Enabled = True
            Cursor = Cursors.Default

            ' A cancelled run shows no message and leaves the dialog open.
            If e.Cancelled Then Return

            If e.Error Is Nothing Then
                XtraMessageBox.Show("This lockbox file has been imported and is being processed in the background. We'll send you an alert when it's finished.", "File Accepted", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult closes the modal form and returns OK to its caller.
                DialogResult = DialogResult.OK
            Else
                ' Exactly one level is unwrapped for the wrapper exceptions that .Result, .Wait or
                ' reflection produce, and the types are compared exactly, so subclasses are not
                ' unwrapped. Example: an HTTP failure inside an AggregateException shows the inner
                ' HTTP message.
                If (e.Error.GetType() = GetType(AggregateException)) Or (e.Error.GetType() = GetType(Reflection.TargetInvocationException)) Then
                    If e.Error.InnerException IsNot Nothing Then
                        XtraMessageBox.Show(e.Error.InnerException.Message, "Error Importing File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        XtraMessageBox.Show(e.Error.Message, "Error Importing File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    XtraMessageBox.Show(e.Error.Message, "Error Importing File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a pool thread and reports progress in bands: 0 reading, 15–40 unit accounts, 40–80
    ''' contacts, 80–90 clients, 90 building, 100 opening. It returns the preview DataTable through
    ''' e.Result.
    ''' </summary>
    Private Sub PreviewBackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles _previewLockbox.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, True)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim lockboxFile = DirectCast(e.Argument, LockboxImportRequestWithFile)

            ' Load the lockbox transactions
            ReportPreviewProgress(0, "Reading lockbox file...")
            ' This blocks until the server returns the parsed transactions. A Nothing result
            ' throws, and the completion handler shows that message instead of a preview.
            Dim loadedTransactions = _taskAgentClient.GetLockboxTransactionsAsync(lockboxFile.WebRequest, lockboxFile.Filepath).Result
            If loadedTransactions Is Nothing Then Throw New Exception("There are no lockbox transactions in the specified file.")

            ' Setup the preview grid
            Dim _dtlockbox = New DataTable()
            ' A DataColumn created with only a name is String-typed, so every cell is stored as
            ' text; this is why PostingDate is formatted with ToShortDateString before it is
            ' stored.
            _dtlockbox.Columns.Add(New DataColumn("Lockbox ID"))
            _dtlockbox.Columns.Add(New DataColumn("Client"))
            _dtlockbox.Columns.Add(New DataColumn("Unit Account Number"))
            _dtlockbox.Columns.Add(New DataColumn("PostingDate"))
            _dtlockbox.Columns.Add(New DataColumn("DisplayName"))
            _dtlockbox.Columns.Add(New DataColumn("CreditAmount"))
            _dtlockbox.Columns.Add(New DataColumn("AccountNumber"))
            _dtlockbox.Columns.Add(New DataColumn("ExtraData"))
            _dtlockbox.Columns.Add(New DataColumn("TAcctID"))
            _dtlockbox.Columns.Add(New DataColumn("TAcctName"))

            Dim listTransactionAcct = CommonFunctions.LoadTransactionAccounts(Globals.DT)
            ' Falls back to 0 when no transaction account is marked IsDefault; otherwise the first
            ' default account's TAcctID is used.
            Dim defaultTAcctId = 0
            If listTransactionAcct.FirstOrDefault(Function(x) x.IsDefault) IsNot Nothing Then defaultTAcctId = listTransactionAcct.FirstOrDefault(Function(x) x.IsDefault).TAcctID

            ' Match the unit accounts
            Dim lockboxTransactions = loadedTransactions.ToList()
            ' Normalized account numbers are kept in the same order as lockboxTransactions, and
            ' later lists are indexed by the same i.
            Dim lockboxUnitAcctNums = lockboxTransactions.Select(Function(x) GetCaliberAccountNumber(x.AccountNumber)).ToList()
            ReportPreviewProgress(15, $"Loading unit accounts for {lockboxTransactions.Count:N0} transactions...")
            Dim unitAccountsMatches = CommonFunctions.GetUnitAccountsByAccountNumbers(lockboxUnitAcctNums, lockboxTransactions.Select(Function(x) x.AccountNumber), Globals.DT,
                                                                                      Sub(done, total)
                                                                                          ' VB evaluates * before \, so the step is (25 *
                                                                                          ' done) \ total. Example: done 50 of 200 gives 15 +
                                                                                          ' 1250 \ 200 = 15 + 6 = 21.
                                                                                          ReportPreviewProgress(15 + 25 * done \ total, $"Loading unit accounts for {lockboxTransactions.Count:N0} transactions...")
                                                                                      End Sub)
            ' Each transaction is looked up by both its normalized and its raw account number. The
            ' resulting list has the same length and order as the transactions, with Nothing where
            ' no unit account matched.
            Dim unitAccounts = lockboxTransactions.Select(Function(x, i) unitAccountsMatches.Find(lockboxUnitAcctNums(i), x.AccountNumber)).ToList

            ReportPreviewProgress(40, "Loading primary contacts...")
            ' Contacts are requested only for matched units; the map goes from unit account ID to
            ' its primary Contact.
            Dim primaryContactsMap = CommonFunctions.GetPrimaryContactsByUnitAccounts(unitAccounts.Where(Function(x) x IsNot Nothing).Select(Function(x) x.ID), Globals.DT,
                                                                                                 Sub(done, total)
                                                                                                     ReportPreviewProgress(40 + 40 * done \ total, $"Loading primary contacts ({done:N0} of {total:N0})...")
                                                                                                 End Sub)

            Dim clientNames = New Dictionary(Of Integer, String)
            ' Each distinct client is looked up once, not once per transaction. Example with 3
            ' clients: progress 80, 83 and 86, since 10 * i \ 3 gives 0, 3 and 6.
            Dim clientIds = unitAccounts.Where(Function(x) x IsNot Nothing).Select(Function(x) x.ClientID).Distinct.ToList
            For i = 0 To clientIds.Count - 1
                ReportPreviewProgress(80 + 10 * i \ clientIds.Count, $"Loading clients ({i + 1:N0} of {clientIds.Count:N0})...")
                clientNames(clientIds(i)) = CommonFunctions.GetClientNameFromClientID(clientIds(i), Globals.DT)
            Next

            ReportPreviewProgress(90, "Building preview...")
            For i = 0 To lockboxTransactions.Count - 1
                Dim transaction = lockboxTransactions(i),
                    unit = unitAccounts(i)
                Dim row = _dtlockbox.NewRow()
                ' Every row starts with the default transaction account, and only matched units
                ' can override it.
                Dim tAcctID As Integer = defaultTAcctId
                row("Lockbox ID") = transaction.LockboxCode
                row("Unit Account Number") = transaction.AccountNumber
                row("CreditAmount") = transaction.Amount
                row("PostingDate") = transaction.PostingDate.ToShortDateString
                ' A matched unit adds the client name, contact name and transaction account. An
                ' unmatched row leaves Client empty, shows a blank DisplayName, and keeps the
                ' default TAcctID.
                If unit IsNot Nothing Then
                    ' The key is always present, because clientNames was built from the ClientIDs
                    ' of this same unitAccounts list.
                    row("Client") = clientNames(unit.ClientID)
                    Dim contact As Contact = Nothing
                    ' A unit without a primary contact gets an empty DisplayName instead of an
                    ' exception.
                    row("DisplayName") = If(primaryContactsMap.TryGetValue(unit.ID, contact), contact.DisplayName, "")
                    Dim transactionAcctNumber = ParseTransactionAccountNumber(transaction.AccountNumber)
                    ' The tenth character of a 10-character account number selects the transaction
                    ' account. Example: "0001234567" yields "7", so an entry whose SystemTAcctID
                    ' equals it supplies the TAcctID; with no match the default is kept.
                    If listTransactionAcct.Any(Function(x) x.SystemTAcctID = transactionAcctNumber) Then
                        tAcctID = listTransactionAcct.First(Function(x) x.SystemTAcctID = transactionAcctNumber).TAcctID
                    Else
                        tAcctID = defaultTAcctId
                    End If
                Else
                    row("DisplayName") = ""
                End If

                row("TAcctID") = tAcctID

                _dtlockbox.Rows.Add(row)
            Next

            ReportPreviewProgress(100, "Opening preview...")
            ' The table is handed to PreviewBackgroundWorker_RunWorkerCompleted on the UI thread.
            e.Result = _dtlockbox
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' ReportProgress raises ProgressChanged through the context captured when RunWorkerAsync was
    ''' called, which here is the UI thread, so the dialog is updated safely for WinForms.
    ''' </summary>
    Private Sub ReportPreviewProgress(ByVal percent As Integer, ByVal caption As String)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {percent, caption}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            _previewLockbox.ReportProgress(percent, caption)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub PreviewBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles _previewLockbox.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Updates are applied only while the splash form is visible, so reports that arrive
            ' after it closes are ignored.
            If SplashScreenManager.Default IsNot Nothing _
                    AndAlso SplashScreenManager.Default.IsSplashFormVisible Then
                SplashScreenManager.Default.SetWaitFormCaption(CType(e.UserState, String))
                SplashScreenManager.Default.SendCommand(ReportGenUtility.frmProgressDialog.SplashScreenCommand.SetProgress, e.ProgressPercentage)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub ShowPreviewProgressDialog()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            SplashScreenManager.ShowForm(Me, GetType(ReportGenUtility.frmProgressDialog), True, True, False)
            SplashScreenManager.Default.SetWaitFormCaption("Loading lockbox preview...")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    Private Sub ClosePreviewProgressDialog()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Closing only when a default manager exists avoids calling CloseForm when no splash
            ' was ever shown.
            If SplashScreenManager.Default IsNot Nothing Then SplashScreenManager.CloseForm(False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' The splash closes before the modal preview opens so the two do not overlap. The dialog's
    ''' answer is stored for the loop in btnContinue_Click, and the title falls back to an empty
    ''' string when no job was loaded.
    ''' </summary>
    Private Sub PreviewBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles _previewLockbox.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {sender, e}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ClosePreviewProgressDialog()
            If e.Error Is Nothing Then
                Dim dtLockBox = CType(e.Result, DataTable)
                Dim frmLockboxPreview = New frmLockboxPreview(dtLockBox, If(_scheduledJob?.Name, String.Empty), New List(Of Integer), False)
                _previewDlgResponse = frmLockboxPreview.ShowDialog()

                ' The button is re-enabled in every outcome. When the preview was accepted,
                ' btnContinue_Click starts the upload immediately afterwards.
                btnContinue.Enabled = True
                Cursor = Cursors.Default

                If _previewDlgResponse <> DialogResult.OK Then
                    btnContinue.Enabled = True
                    Cursor = Cursors.Default

                    Return
                End If
            Else
                btnContinue.Enabled = True
                Cursor = Cursors.Default

                ' After an error the stored response stays None, so btnContinue_Click does not
                ' upload.
                XtraMessageBox.Show(e.Error.Message, "Lockbox Preview Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

    ''' <summary>
    ''' Converts a lockbox account number into the form used for unit account lookup. Leading zeros
    ''' are stripped and the result is capped at 9 characters: "0001234567" gives "1234567",
    ''' "1234567890" gives "123456789", and all zeros give "". A Nothing input throws
    ''' NullReferenceException on TrimStart.
    ''' </summary>
    Private Function GetCaliberAccountNumber(ByVal accountNumber As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {accountNumber}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim caliberAccountNum As String = accountNumber.TrimStart("0"c)
            If caliberAccountNum.Length > 9 Then caliberAccountNum = caliberAccountNum.Substring(0, 9)
            Return caliberAccountNum
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Function

    ''' <summary>
    ''' Only input of exactly 10 characters yields a value. Example: "0001234567" gives "7", while 9
    ''' or 11 characters give String.Empty.
    ''' </summary>
    Private Function ParseTransactionAccountNumber(ByVal accountNumber As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", New Object() {accountNumber}, False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' the transaction account number (aka 'system id') is in the 10'th digit of the lockbox account number
            If String.IsNullOrEmpty(accountNumber) Then Return String.Empty
            If accountNumber.Length <> 10 Then Return String.Empty
            Return accountNumber.Substring(9, 1)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Function

    ''' <summary>
    ''' As an Async Sub, Load awaits the server call without freezing the UI, and the continuation
    ''' resumes on the UI thread. A thrown error or Unauthorized closes the form. Any other non-OK
    ''' status shows its reason, but the form stays open with _scheduledJob left as Nothing.
    ''' </summary>
    Private Async Sub frmImportLockboxFile_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File.Task Agent", False)

        Dim qosStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' This placeholder is replaced by the awaited response; the inner Catch returns before
            ' it could be used.
            Dim scheduledJobResponse As New ScheduledJobGetResponse
            Try
                ' get the scheduled job record
                scheduledJobResponse = Await _taskAgentClient.GetScheduledJobAsync(_scheduledJobId)
            Catch ex As Exception
                XtraMessageBox.Show("Task Agent is unavailable.", "Task Failed to Load.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Return
            End Try

            ' did we successfully load the scheduled job
            If scheduledJobResponse.StatusCode = Net.HttpStatusCode.OK Then
                ' assign the scheduled job
                _scheduledJob = scheduledJobResponse.ScheduledJob

                ' if there is a lockbox config then assign values from the scheduled job.
                If _scheduledJob.JobConfigurations(0).Lockbox IsNot Nothing Then
                    chkUsePriorAccountNumbers.EditValue = _scheduledJob.JobConfigurations(0).Lockbox.UsePriorAccountNumbers
                    txtDescription.EditValue = _scheduledJob.JobConfigurations(0).Lockbox.Description
                    chkRunApAfterPosting.EditValue = _scheduledJob.JobConfigurations(0).Lockbox.RunPaymentApplications

                    ' add a new job setting if one does not exist
                    If Not _settings.Jobs.ContainsKey(_scheduledJob.ScheduledJobId) Then
                        ' A job seen for the first time gets a new ImportLockboxSetting with its
                        ' default values.
                        _settings.Jobs.Add(_scheduledJob.ScheduledJobId, New ImportLockboxSetting)
                    End If
                    chkUseTodayAsPostingDate.EditValue = _settings.Jobs(_scheduledJob.ScheduledJobId).UseTodayAsPostingDate
                End If
            ElseIf scheduledJobResponse.StatusCode = Net.HttpStatusCode.Unauthorized Then
                XtraMessageBox.Show("Invalid Task Agent credentials.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Return
            Else
                XtraMessageBox.Show(scheduledJobResponse.ReasonPhrase, "Task Failed to Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' This applies the same rule as the CheckedChanged handler to the restored flag, but
            ' also clears the date when the flag is off, so the editor never shows a stale date at
            ' startup.
            If chkUseTodayAsPostingDate.EditValue = True Then
                dtPostingDate.EditValue = Date.Today
            Else
                dtPostingDate.EditValue = Nothing
            End If
            dtPostingDate.Enabled = chkUseTodayAsPostingDate.EditValue

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            qosStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), qosStopwatch.ElapsedMilliseconds, "AR.Import Lockbox File.Task Agent")
        End Try
    End Sub

End Class
