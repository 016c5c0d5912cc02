' Posts the transactions shown in the billing preview as one AR batch, on a background worker,
' while a modal progress dialog shows status. PostEntriesGroupedEnhanced runs on the UI thread. It
' copies the needed grid values into mPostSnapshot through BuildPostSnapshot,
' BuildDGRDataRowLookup and LookupDGCellValue, creates mFPrg, starts the worker and then blocks in
' ShowDialog. The worker, PostEntriesGroupedEnhancedThreaded, gets a batch, turns snapshot rows
' into ARTransaction objects, sorts and groups them, and posts the groups in parallel through
' cProcessArGroup. It then finalizes the groups in order, saves billing run records and can run
' auto application. The fields mRunAutoApplication, mSource, mPostSnapshot, mFPrg and the throttle
' pair mProgressStage/mProgressPercent carry state between the two threads, and every method wraps
' its body in the same MethodTimeLogger enter, fault and elapsed-time pattern.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraBars
Imports AlmeVo
Imports AlmeVo.Enums
Imports Microsoft.Web.WebView2.Win32
Imports QRCoder
Imports RefNumCreator

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Passes a status message and percent straight to the progress dialog mFPrg, with no
    ''' throttling, so mFPrg must already exist when this is called.
    ''' </summary>
    Private Sub OnPostArQuickStatusChanged(ByVal message As String, ByVal percent As Integer)
        Const MethodName As String = "OnPostArQuickStatusChanged"
        ' GetMethod finds this method by name plus its exact parameter types, so the Type array
        ' here and in the Fault and Log calls must change with the signature, or reflection
        ' returns Nothing for the method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {message, percent}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            mFPrg.SetProgress(message, percent)
        Catch ex As Exception
            ' Logs the fault and rethrows it unchanged, so callers still see the original
            ' exception; the Finally block logs the elapsed time in both cases.
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Maps each grid row to the source DataRow that refers to it, by reading the row object stored
    ''' in the column named by dgMain.DGRColumnName, so cell values can be read from the data rather
    ''' than from the grid.
    ''' </summary>
    Private Function BuildDGRDataRowLookup() As Dictionary(Of DataGridViewRow, DataRow)

        Const MethodName As String = "BuildDGRDataRowLookup"

        ' INSTRUMENTATION: Check step time
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim Result As New Dictionary(Of DataGridViewRow, DataRow)
            Dim Src As DataTable = dgMain.SourceTable
            ' With no source table the result is an empty dictionary, so every later lookup misses
            ' and LookupDGCellValue returns Nothing for each row.
            If Src Is Nothing Then
                Return Result
            End If

            Dim DGRColumn As String = dgMain.DGRColumnName
            For Each dr As DataRow In Src.Rows
                ' Deleted and detached rows are skipped because reading a field of a deleted
                ' DataRow throws, and such rows no longer back a visible grid row.
                If dr.RowState <> DataRowState.Deleted AndAlso dr.RowState <> DataRowState.Detached Then
                    Dim dgr As DataGridViewRow = TryCast(dr.Item(DGRColumn), DataGridViewRow)
                    ' If two DataRows point to the same grid row, the first one in table order
                    ' wins and later ones are ignored instead of throwing a duplicate-key error;
                    ' cells that hold no DataGridViewRow are skipped.
                    If dgr IsNot Nothing AndAlso Not Result.ContainsKey(dgr) Then
                        Result.Add(dgr, dr)
                    End If
                End If
            Next
            Return Result
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function


    ''' <summary>
    ''' Reads one value for a grid row from its mapped DataRow, using colIndex as a DataRow column
    ''' position, so it relies on the grid column's Index lining up with the source table's column
    ''' order.
    ''' </summary>
    Private Function LookupDGCellValue(ByVal lookup As Dictionary(Of DataGridViewRow, DataRow), ByVal dgr As DataGridViewRow, ByVal colIndex As Integer) As Object
        Const MethodName As String = "LookupDGCellValue"
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Dictionary(Of DataGridViewRow, DataRow)), GetType(DataGridViewRow), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {lookup, dgr, colIndex}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim dr As DataRow = Nothing
            ' A grid row with no mapped DataRow gives Nothing, and so does a failed read such as
            ' an index out of range, because the inner Catch swallows that error; a Nothing lookup
            ' dictionary still throws and gets logged.
            If lookup.TryGetValue(dgr, dr) Then
                Try
                    Return dr.Item(colIndex)
                Catch ex As Exception
                    '' don't care
                End Try
            End If
            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Dictionary(Of DataGridViewRow, DataRow)), GetType(DataGridViewRow), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Dictionary(Of DataGridViewRow, DataRow)), GetType(DataGridViewRow), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try

    End Function



    ''' <summary>
    ''' Captures, on the UI thread, the Tag, deposit-slip value and owner name of every row in
    ''' dgMain.AllRows, in that order; the worker reads only this list and never the grid.
    ''' </summary>
    Private Function BuildPostSnapshot() As List(Of PostRowSnapshot)
        Const MethodName As String = "BuildPostSnapshot"

        ' INSTRUMENTATION: Check step time
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim rows As List(Of DataGridViewRow) = dgMain.AllRows
            ' The lookup is built once and reused for every row, so each cell read is a dictionary
            ' hit rather than a scan of the source table.
            Dim lookup As Dictionary(Of DataGridViewRow, DataRow) = BuildDGRDataRowLookup()

            ' Rows with no backing DataRow are still added, with Nothing for both values, so the
            ' list always has one entry per grid row.
            Dim result As New List(Of PostRowSnapshot)(rows.Count)
            For Each dgr As DataGridViewRow In rows
                result.Add(New PostRowSnapshot With {
                    .Tag = dgr.Tag,
                    .AddToDepositSlip = LookupDGCellValue(lookup, dgr, colAddToDeposit.Index),
                    .OwnerName = LookupDGCellValue(lookup, dgr, colOwner.Index)
                })
            Next
            Return result
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function

    ''' <summary>
    ''' Forwards progress only when the stage name or the integer percent changes, which caps dialog
    ''' updates at about 101 per stage however many items are processed.
    ''' </summary>
    Private Sub SetProgressThrottled(ByVal stage As String, ByVal message As String, ByVal percent As Integer)
        Const MethodName As String = "SetProgressThrottled"
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {stage, message, percent}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Example: for 1000 items, item 1 gives CInt(0.1) = 0, which differs from the reset
            ' value -1 and is shown; items 2 to 5 still round to 0 and are skipped; item 6 gives 1
            ' and is shown.
            If stage <> mProgressStage OrElse percent <> mProgressPercent Then
                mProgressStage = stage
                mProgressPercent = percent
                mFPrg.SetProgress(message, percent)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the whole post with a modal progress dialog while the real work runs on a
    ''' BackgroundWorker; bRunAutoApplications adds step 6 to the worker's run.
    ''' </summary>
    Private Sub PostEntriesGroupedEnhanced(ByVal bRunAutoApplications As Boolean, ByVal source As Integer)
        Const MethodName As String = "PostEntriesGroupedEnhanced"
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean), GetType(Integer)}, Nothing), "AR.Billing Preview", New Object() {bRunAutoApplications, source}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            mRunAutoApplication = bRunAutoApplications
            mSource = source

            ' Resets the throttle so the first SetProgressThrottled call of the new run is always
            ' shown, because no real percent equals -1.
            mProgressStage = Nothing
            mProgressPercent = -1
            ' The snapshot and mFPrg must both exist before RunWorkerAsync, since the worker reads
            ' mPostSnapshot and calls mFPrg at once.
            mPostSnapshot = BuildPostSnapshot()

            '   UI thread: construct form and message 
            mFPrg = New frmStatusComplex("Preparing data", True, False, True)


            '   BackgroundWorker thread: run threaded code
            Dim bw As New BackgroundWorker
            ' VB relaxed delegate conversion lets this parameterless Sub handle DoWork, so it gets
            ' no DoWorkEventArgs and sets no Result; an exception it throws goes to
            ' RunWorkerCompleted through e.Error.
            AddHandler bw.DoWork, AddressOf PostEntriesGroupedEnhancedThreaded
            AddHandler bw.RunWorkerCompleted, AddressOf RunWorkerCompleted

            '   BackgroundWorker thread: start it up
            bw.RunWorkerAsync()

            '   UI thread: show to foreground
            mFPrg.ShowDialog()

            ' ShowDialog blocks this thread until the dialog closes, so the snapshot is released
            ' only after that point.
            mPostSnapshot = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean), GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

    ''' <summary>
    ''' Does the posting on the worker thread in up to six steps, reporting each one through mFPrg,
    ''' and reads its inputs only from the fields set before the worker started.
    ''' </summary>
    Private Sub PostEntriesGroupedEnhancedThreaded()

        Const MethodName As String = "PostEntriesGroupedEnhancedThreaded"

        ' INSTRUMENTATION: Check step time
        LoggingService.MethodTimeLogger.Enter(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AR.Billing Preview", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim BID As Integer
            Dim BatchStr As String = ""

            Dim appliedPayHolders As New ArrayList
            Dim AppliedPHID As AppliedPaymentsHolder

            ' The step count appears in every status message, so it must match the steps that will
            ' really run: 5 without auto application and 6 with it.
            Dim StepCount As Integer = 5
            If mRunAutoApplication Then
                StepCount = 6
            End If

            '   get a BatchID from database
            Dim POQType As Integer = 5  '' AR

            Dim batchSource As String = "Billing"
            Dim CreatePOQ As String = ""
            Dim BatchType As Integer = POQType

            '   where application actions will be recorded
            mFPrg.SetMessage(String.Format("Step 1 of {0}: getting batch for processing", StepCount))
            mFPrg.SetProgress("Creating batch", 0)
            ' Later steps use BID as the batch ID stamped on every ARTransaction and on each saved
            ' billing run, and use BatchStr in auto application.
            Call BelteLin.Globals.GetNextBatchID(BatchType, batchSource, Microsoft.VisualBasic.Now, CreatePOQ, Globals.DT, BID, BatchStr)
            mFPrg.SetProgress("Batch creation finished", 100)


            mFPrg.SetMessage(String.Format("Step 2 of {0}: processing transactions", StepCount))
            '   store bills by bill run ID, since we'll need these in downstream steps when saving BillingRecords
            '    and for update invoice ChargesPosted flag, which tracks whether it has been posted to 'Applied' or not, to tell
            '    the difference between 2 bill run from the same invoice 
            Dim billRunsTotal As Integer = mPostSnapshot.Count
            Dim billRunByBRID As New Dictionary(Of Integer, BillRun)
            Dim billRuns As New List(Of BillRun)

            Dim br As Integer = 0
            For Each dgr As PostRowSnapshot In mPostSnapshot
                ' Only rows whose Tag is a billing or imported transaction record become postings;
                ' other rows only advance the progress counter.
                If TypeOf (dgr.Tag) Is BillingTransactionRecord Or
                    TypeOf (dgr.Tag) Is ImportedTransactionRecord Then
                    Dim bt As BillingTransactionRecord = dgr.Tag

                    '   bill runs
                    If Not billRunByBRID.ContainsKey(bt.BillingRecordID) Then
                        Dim brun As New BillRun
                        brun.BRID = bt.BillingRecordID
                        brun.ClientId = bt.ClientID
                        brun.PostingDate = bt.PostingDate
                        billRunByBRID.Add(brun.BRID, brun)
                        billRuns.Add(brun)
                    End If

                    '   to be passed on to save batch. 
                    Dim rt As New Common_Objects.ARTransaction()
                    rt.AddToDepositSlip = xNullFunctions.bNull(dgr.AddToDepositSlip, 0, True)
                    rt.ARBasis = bt.ARBasis
                    ' Credit posting codes post a negative amount and other codes a positive one,
                    ' and a null amount becomes 0; for example, a credit of 25.00 becomes -25.00.
                    rt.Amount = IIf(bt.PostingCode.Type = PostingCodeTypes.Credit, -xNullFunctions.decNull(bt.Amount, 0, True, Nothing), xNullFunctions.decNull(bt.Amount, 0, True, Nothing))

                    rt.BatchID = BID
                    rt.ClientID = bt.ClientID

                    '   needed for grouping and posting. 
                    rt.PostingCodeID = bt.PostingCode.ID
                    rt.PostingCode = bt.PostingCode
                    rt.PostingCode.CostCenterName = bt.CostCenter
                    rt.CostCenterID = bt.CostCenterID

                    rt.Description = bt.Description
                    rt.PaymentType = bt.PaymentType
                    rt.PostingDate = bt.PostingDate.ToShortDateString
                    rt.RefNumber = bt.RefNumber
                    rt.Source = bt.Source
                    rt.SplitLinkID = 0
                    rt.TAcctID = bt.TAcctID
                    rt.UnitAccountID = bt.UnitAccountID
                    rt.AppliedPayments.Clear()
                    ' The transaction is tied back to its billing record ID, which links it to the
                    ' bill run it came from.
                    rt.BoundTransactions.Add(bt.BillingRecordID)
                    rt.PrimaryOwnerDisplayName = xNullFunctions.sNull(dgr.OwnerName, 0, True)
                    ' Zero-amount transactions are not posted, but their bill run was already
                    ' recorded above, so a billing run record is still saved for it.
                    If rt.Amount <> 0 Then
                        appliedPayHolders.Add(rt)
                    End If
                End If

                br += 1
                SetProgressThrottled("Step2", "Processing transaction " & br & " of " & billRunsTotal, CInt((br * 100) / billRunsTotal))
            Next


            mFPrg.SetMessage(String.Format("Step 3 of {0}: arranging transactions", StepCount))
            mFPrg.SetProgress("Sorting", 0)
            ' Grouping below merges only neighbouring items, so it needs this sort to place
            ' transactions with equal client, posting code, date, cost center and deposit flag
            ' next to each other.
            appliedPayHolders.Sort(New ClientPCSorter)
            mFPrg.SetProgress("Sorting", 100)

            ' now, prepare the group by client and by postingcode
            Dim lst As New cProcessArGroup(Me)
            lst.TGroups = New List(Of List(Of ARTransaction))()
            ' These starting values are only compared with the first transaction's keys to decide
            ' whether it opens a new group.
            Dim LastPostingCode As Integer = 0
            Dim LastClientId As Integer = 0
            Dim LastPostingDate As New Date(2000, 1, 1)
            Dim LastCostCenterID As Integer = 0
            Dim LastAddToDeposit As Boolean = False

            For Each art As ARTransaction In appliedPayHolders
                ' A new group starts when any of the five keys differs from the previous
                ' transaction's. For example, the sorted keys (client 7, code 10), (7, 10), (7,
                ' 12) give a group of 2 and a group of 1. PostingCode.ID and PostingCodeID both
                ' come from the same posting code above, so they agree.
                If art.ClientID <> LastClientId _
                    Or art.PostingCode.ID <> LastPostingCode _
                    Or art.PostingDate <> LastPostingDate _
                    Or art.CostCenterID <> LastCostCenterID _
                    Or art.AddToDepositSlip <> LastAddToDeposit Then
                    lst.TGroups.Add(New List(Of ARTransaction))
                    LastClientId = art.ClientID
                    LastPostingCode = art.PostingCodeID
                    LastPostingDate = art.PostingDate
                    LastCostCenterID = art.CostCenterID
                    LastAddToDeposit = art.AddToDepositSlip
                End If
                '' add to list 
                lst.TGroups(lst.TGroups.Count - 1).Add(art)
            Next


            lst.TGroupsCount = lst.TGroups.Count

            '   beginning of posting. 
            '   Getting here means the batch was successfully created as a POQ, and any sort/group 
            '   methods above succeeded.
            ' post transactions
            mFPrg.SetMessage(String.Format("Step 4 of {0}: posting {1} transaction groups", StepCount, lst.TGroupsCount))

            mFPrg.SetProgress(String.Format("Posted 0 of {0} groups", lst.TGroupsCount), 0)
            ' One process slot and one message slot per group, indexed like TGroups; a group whose
            ' slot is still Nothing after the run counts as not posted. With zero groups the upper
            ' bound is -1, which makes empty arrays.
            lst.TProcesses = New TransactionProcess(lst.TGroupsCount - 1) {}
            lst.TMessages = New String(lst.TGroupsCount - 1) {}
            lst.TGroupsFinished = 0
            lst.SyncLock = New Object

            Dim opt As New ParallelOptions
            opt.MaxDegreeOfParallelism = 4
            ' Posts groups at most four at a time, with lst.Run getting each group index;
            ' Parallel.For returns only after every index has run, so the results below are
            ' complete.
            Parallel.For(0, lst.TGroupsCount, opt, AddressOf lst.Run)

            ' finalize posted groups
            mFPrg.SetMessage(String.Format("Step 4 of {0}: finalizing posted groups", StepCount))
            Dim AllPaymentsReceiptedList As New ArrayList

            ' Finalization runs one group at a time in index order, after all the parallel work,
            ' and AllPaymentsReceiptedList is filled here for step 6.
            For i = 0 To lst.TGroupsCount - 1
                If Not lst.TProcesses(i) Is Nothing Then
                    ' Each group gets the first transaction of the following group, whether or not
                    ' that group was posted, and the last group gets Nothing.
                    Dim nextGroupFirstTransaction As ARTransaction = If(i < lst.TGroupsCount - 1, lst.TGroups(i + 1)(0), Nothing)
                    FinalizePostedGroupEnhanced(lst.TProcesses(i), BID, nextGroupFirstTransaction, billRunByBRID, AllPaymentsReceiptedList)
                End If
                SetProgressThrottled("Step4Finalize", String.Format("Finalizing group {0} of {1}", i + 1, lst.TGroupsCount), CInt(((i + 1) * 100) / lst.TGroupsCount))
            Next
            ' count of any groups not posted
            Dim AllUnpostedTrans As Integer = 0
            Dim errorList As New List(Of String)
            For i = 0 To lst.TGroupsCount - 1
                ' Every group without a process counts as unposted, but only groups with a stored
                ' message add a line to the error text.
                If lst.TProcesses(i) Is Nothing Then
                    AllUnpostedTrans += 1

                    ' log error message
                    If Not lst.TMessages(i) Is Nothing Then
                        errorList.Add(DescribePostingGroup(lst.TGroups(i)) & ": " & lst.TMessages(i))
                    End If
                End If
            Next


            ' if there are missing groups, warn the user and don't save the billing records
            If AllUnpostedTrans > 0 Then
                ' Any unposted group stops the run here, after the posted groups are already
                ' finalized, so billing records are not saved and auto application does not run;
                ' the Finally block still logs the timing.
                MsgBox(
                    String.Format("{0} of {1} transaction groups were not posted. The other groups were posted.", AllUnpostedTrans, lst.TGroupsCount) _
                    & vbCrLf & vbCrLf _
                    & String.Join(vbCrLf, errorList), MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If


            ' create billing records
            mFPrg.SetMessage(String.Format("Step 5 of {0}: generating billing records", StepCount))
            Dim sql As New ArrayList
            Dim bills As New List(Of BillRun)()

            ' Keeps, in first-seen order, the bill runs whose ID is still a key of billRunByBRID
            ' after that dictionary went through finalization.
            For Each br1 As BillRun In billRuns
                If billRunByBRID.ContainsKey(br1.BRID) Then
                    bills.Add(br1)
                End If
            Next

            Dim i1 As Integer = 0

            For Each br1 As BillRun In bills

                ' One SaveBillingRun call per bill run, carrying the batch ID, today's date, the
                ' bill run's posting date cut to midnight and the current user's RefID; each value
                ' goes through xNullFunctions for its SQL text.
                sql.Add("EXEC SaveBillingRun " _
                        & xNullFunctions.iNull(br1.BRID, 1, True) & ", " _
                        & xNullFunctions.iNull(br1.ClientId, 1, True) & ", " _
                        & xNullFunctions.iNull(BID, 1, True) & ", " _
                        & xNullFunctions.dNull(Today, 1, True) & ", " _
                        & xNullFunctions.dNull(New Date(br1.PostingDate.Year, br1.PostingDate.Month, br1.PostingDate.Day, 0, 0, 0), 1, True) & ", " _
                        & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))

                'progress
                i1 += 1
                SetProgressThrottled("Step5", "Generating billing record " & i1 & " of " & bills.Count, CInt((i1 * 100) / bills.Count))
            Next

            mFPrg.SetProgress("Saving billing records", 0)
            ' All statements are sent in one ExecuteMultiple call, and only when at least one bill
            ' run exists.
            If sql.Count > 0 Then Globals.DT.ExecuteMultiple(sql, "")
            mFPrg.SetProgress("Saving billing records", 100)

            '' now run auto application for every payment in each group.. should only
            '' be one but who knows.. 
            If mRunAutoApplication Then
                mFPrg.SetMessage(String.Format("Step 6 of {0}: running auto application", StepCount))
                Dim AppPRet As Integer = 0
                i1 = 0
                ' Runs once for each receipted-payments holder collected during finalization, with
                ' a new ARAutomation per holder, and passes the client's AR closing date and
                ' run-through setting.
                For Each AppliedPHID In AllPaymentsReceiptedList
                    If AppliedPHID.PaymentIDs.Count > 0 Then
                        Dim AR As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                        AR.RunAutoApplicationOfPaymentsByPaymentID(AppliedPHID.ClientID, AppliedPHID.PaymentIDs, SharedObjects.Globals.CCSettings.GetLastClosingDate(AppliedPHID.ClientID, ClosingTypes.AR), AppPRet, Nothing, Globals.DT, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(AppliedPHID.ClientID), BatchStr)
                    End If

                    'progress
                    i1 += 1
                    ' Progress counts every holder, including those with no payment IDs, so the
                    ' percent still reaches 100 on the last one.
                    SetProgressThrottled("Step6", "Running auto application " & i1 & " of " & AllPaymentsReceiptedList.Count, CInt((i1 * 100) / AllPaymentsReceiptedList.Count))

                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBillingPreviewDX).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

End Class
