' Prints the pending deposit grid and posts its checked entries as one batch, grouping them into
' debit and credit buckets before anything is posted. btnPost_Click validates the grid, obtains a
' batch ID and a description, starts bwPostBatch and shows a modal status form. PostBatch calls
' PostDepositsGrouped and leaves the outcome in bBatchFailed and BatchFailedMsg, which the click
' handler reads after the dialog closes. PostDepositsGrouped fills DepositBuckets through
' GetDepositBucket, shares a confirmation token between each debit/credit pair, and regroups the
' buckets per client in ClientBuckets. It then posts them and rolls back earlier buckets if one
' fails. Each method wraps its work in the same timing log: Enter, then Fault with a rethrow, then
' Log in Finally.
Imports System.ComponentModel
Imports Common_Objects
Imports CommonClasses.Utilities
Imports DataCore
Imports AlmeVo
Imports AlmeVo.Enums
Imports BelteLin
Imports CaliberData

Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Class Objects"

#End Region

#Region "Event"

    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The report is built from whatever gvBatch currently shows, using DT's connection
            ' details and the current user.
            Dim rpt As New Reports.DXGridViewReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), gvBatch, "Pending Batch Report", "", 0)
            Dim err As String = ""
            ' RunReport returns its error text through err; Exit Sub still passes through Finally,
            ' so the timing log is also written on this path.
            If Not rpt.RunReport(err) Then
                MsgBox("An error occurred while generating the report.  The error was:  " & err, MsgBoxStyle.Exclamation, "Pending Batch Report")
                Exit Sub
            End If
            ReportGenUtility.Functions.ShowReportViewer(rpt, False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Sub

    Private Sub btnPost_Click(sender As Object, e As EventArgs) Handles btnPost.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ValidData As Boolean = False
            If ValidateEntries() Then  'we want user to click post directly.  no "continue" msg - which can be confusing since problem records are "removed" from grid
                ValidData = True
            ElseIf Exceptions.Count + NotPosted.Count < Me.gvBatch.RowCount Then
                ValidData = MsgBox("The pending batch has one or more exceptions." & vbNewLine & vbNewLine & _
                                   "Do you want to continue by posting the valid entries.", _
                                   MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pending Batch Exceptions") = MsgBoxResult.Yes
            Else
                ValidData = False
            End If
            If ValidData Then
                Try
                    If Me.gvBatch.RowCount > 0 Then
                        ' GetNextBatchID is given DT and BatchID, and the prompt that follows
                        ' reads the new ID back from BatchID.
                        BelteLin.Globals.GetNextBatchID(7, "Deposits", Now, "", DT, BatchID, "")
                        BatchDescription = InputBox("Please enter the description for this deposit batch:", "Batch Description", "Deposit (Batch #:  " & BatchID & ")")
                        ' InputBox returns an empty string both on Cancel and on a blank entry, so
                        ' either one stops the post; the outer Finally logging still runs.
                        If BatchDescription = "" Then Exit Sub
                        ' A new worker is created for each post and is started before ShowDialog,
                        ' because ShowDialog blocks this handler until the status form closes.
                        bwPostBatch = New BackgroundWorker
                        bwPostBatch.RunWorkerAsync()

                        fStatus = New frmStatus("Posting the deposit batch.", True, False, False)
                        fStatus.ShowDialog()
                        ' bBatchFailed and BatchFailedMsg are the state shared with PostBatch, and
                        ' they are read only after the dialog returns.
                        If bBatchFailed Then
                            MsgBox("Posting of this deposit batch failed" & _
                                   IIf(BatchFailedMsg <> "", " for the following reason:  " & BatchFailedMsg, ".") & vbNewLine & vbNewLine & _
                                   "Please try posting again or contact Northwind Traders for assistance.", MsgBoxStyle.Exclamation, "Batch Posting Failed")
                        Else  'posting succeeded
                            ' On success the report for the new batch is produced first, then the
                            ' posted rows are removed and the total is recalculated.
                            PostReport(BatchID, BatchDescription)
                            RemovePostedEntries()
                            BatchTotal()
                        End If
                    Else
                        MsgBox("You must have at least one complete entry in order to post transactions.  Please try again.", MsgBoxStyle.Exclamation, "Entry Error")
                    End If
                Catch ex As Exception
                    ' Errors inside the posting block are shown to the user and not rethrown, so
                    ' they never reach the Fault logging below.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry.Post")
        End Try
    End Sub

#End Region

#Region "Background Posting"

    Private Sub PostBatch()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' bBatchFailed is set to True before the call, so an exception and a False result both
            ' leave the batch marked as failed; only a True return clears it.
            BatchFailedMsg = ""
            bBatchFailed = True
            ' BatchID and BatchDescription are the form fields set by btnPost_Click, and
            ' BatchFailedMsg receives the reason text through the ByRef eMsg.
            If PostDepositsGrouped(BatchID, BatchDescription, BatchFailedMsg) Then
                bBatchFailed = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry.Post")
        End Try
    End Sub

    ''' <summary>
    ''' Works in two phases. First, each row with Post = 1 is folded into buckets; the only database
    ''' calls in this phase are token queries. Second, the buckets are posted client by client.
    ''' Returns True only when every bucket posts and every credit token is finalized. Otherwise
    ''' eMsg holds the reason, and if a bucket post or token finalization failed, the buckets
    ''' already reached are rolled back.
    ''' </summary>
    Private Function PostDepositsGrouped(ByVal BatchID As Integer, ByVal BatchDescription As String, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry.Post", New Object() {BatchID, BatchDescription, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            eMsg = ""
            Dim sSQL As String = ""

            ' Both collections live on the form and are reused on each post, so they are emptied
            ' first to keep buckets from an earlier attempt out of this batch.
            ClientBuckets.Clear()
            DepositBuckets.Clear()

            Try
                ' Rows are sorted by ClientID and then DepositType, so the buckets for one client
                ' are created together.
                For Each dr As DataRow In deTable.Select("Post = 1", "ClientID, DepositType")
                    Dim DepositType As DepositTypes = iNull(dr("DepositType"))

                    Dim ClientID As Integer = iNull(dr("ClientID"))
                    Dim sClientID As String = sNull(dr("Client"))
                    Dim TAcctID As Integer = iNull(dr("TAcctID"))
                    Dim TAcct As String = sNull(dr("TransactionAccount"))
                    Dim PayCodeID As Integer = iNull(dr("PostingCodeID"))
                    Dim PayCodeDesc As String = sNull(dr("PostingCode"))
                    Dim PostingDate As Date = dNull(dr("PostingDate"))
                    Dim CCID As Integer = iNull(dr("CostCenterID"))
                    Dim CCDesc As String = sNull(dr("CostCenter"))
                    Dim UAcctID As Integer = iNull(dr("UnitAccountID")) 'remember that _1/_2 share the same ID. This may cause some problems
                    Dim UAcct As String = sNull(dr("AccountNumber"))
                    Dim Amount As Decimal = decNull(dr("Amount"))
                    Dim DBAccountID As Integer = iNull(dr("DebitGLAccountID"))
                    Dim DBAccount As String = sNull(dr("DebitGLAccount"))
                    Dim CRAccountID As Integer = iNull(dr("CreditGLAccountID"))
                    Dim CRAccount As String = sNull(dr("CreditGLAccount"))
                    Dim Desc As String = sNull(dr("Description"))
                    Dim DepositSlip As Boolean = bNull(dr("DepositSlip"))
                    Dim RefNum As String = sNull(dr("RefNumber"))
                    Dim Remitter As String = sNull(dr("Owner"))
                    Dim Address As String = sNull(dr("Address"))
                    Dim ContactID As Integer = iNull(dr("ContactID"))
                    Dim ART As ARTransaction = Nothing
                    Dim GLD As GLDeposit = Nothing
                    Dim piGuid As Guid = gNull(dr("GUID"))

                    Dim DebitAccountID As Integer
                    Dim PostingCodeObj As PostingCode

                    ' For AR deposits the posting code decides both GL accounts and replaces the
                    ' row's DebitGLAccountID and CreditGLAccountID. A missing code fails the whole
                    ' batch before any bucket is posted.
                    If DepositType = DepositTypes.Deposit_t Then

                        'the ARTransaction stores the PostingCode object, not the PostingCodeID,
                        '     so we now need to also set debit/cred GLID on transaction since there may be no PCode object

                        PostingCodeObj = Functions.GetPostingCodeFromID(PayCodeID)
                        If PostingCodeObj IsNot Nothing Then
                            DBAccountID = PostingCodeObj.DebitGLAcctID
                            CRAccountID = PostingCodeObj.CreditGLAcctID
                            DebitAccountID = PostingCodeObj.DebitGLAcctID
                        Else
                            eMsg = "Posting Code could not be found."
                            Return False
                        End If
                    ElseIf DepositType = DepositTypes.GeneralLedger_t Then
                        ' For GL deposits the row's own debit account also serves as the bank
                        ' account key. Any other DepositType leaves DebitAccountID at 0 and keeps
                        ' the row's accounts.
                        DebitAccountID = DBAccountID
                    End If
                    ' Each row touches two buckets that differ only in the Debit flag and the
                    ' account. Both are keyed by the same bank account, client, cost center,
                    ' posting date and deposit-slip flag. Example: two rows for client 5 with the
                    ' same posting code (debit 100, credit 200) and the same date land in the same
                    ' two buckets, and each bucket's Amount grows by both rows.
                    Dim DBBucket As DepositBucket = GetDepositBucket(DepositType, ClientID, True, DBAccountID, DebitAccountID, CCID, PostingDate, DepositSlip)
                    Dim CRBucket As DepositBucket = GetDepositBucket(DepositType, ClientID, False, CRAccountID, DebitAccountID, CCID, PostingDate, DepositSlip)

                    If DBBucket Is Nothing Or CRBucket Is Nothing Then
                        eMsg = "A 'bucket' error occurred while processing deposits. " & _
                                "Please contact Northwind Traders Support and reference this error message."
                        Return False
                    End If

                    ' A debit/credit pair shares one confirmation token: if either bucket already
                    ' has one, the other adopts it. Example: a third row for client 5 with debit
                    ' 100 but credit 300 finds the existing debit bucket with token T, creates a
                    ' new credit bucket, and gives it T.
                    If DBBucket.TokenID <> 0 Then
                        CRBucket.TokenID = DBBucket.TokenID
                    ElseIf CRBucket.TokenID <> 0 Then
                        DBBucket.TokenID = CRBucket.TokenID
                    End If

                    ' A token is obtained only when neither bucket has one. If mTokenID is 0, a
                    ' fresh token is requested. Otherwise the stored mTokenID is checked, and the
                    ' batch fails if the database reports that token as already written.
                    If DBBucket.TokenID = 0 And CRBucket.TokenID = 0 Then

                        Dim bInBase As Boolean = False
                        If mTokenID = 0 Then
                            sSQL = "EXEC GetTransactionConfirmationToken"
                            If Not DT.SelectScalarInteger(sSQL, mTokenID, eMsg) Then Return False
                        Else
                            sSQL = "EXEC GetTransactionConfirmationTokenFromID " & iNull(mTokenID, 1)
                            If Not DT.SelectScalarInteger(sSQL, bInBase, eMsg) Then Return False
                            If bInBase Then
                                eMsg = "This transaction has already been written to the database."
                                Return False
                            End If
                        End If

                        DBBucket.TokenID = mTokenID
                        CRBucket.TokenID = mTokenID

                    End If

                    If DepositType = DepositTypes.Deposit_t Then

                        ART = New ARTransaction
                        ART.AddToDepositSlip = DepositSlip
                        ' The AR transaction stores the deposit as a negative amount, while the GL
                        ' deposit below and both bucket totals use the positive value.
                        ART.Amount = -Amount
                        ' ARBasis comes from the client object loaded through gCore, not from the
                        ' bucket.
                        ART.ARBasis = CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Clients, ClientID), Common_Objects.Client).ARBasis
                        ART.BatchID = BatchID
                        ART.CCID = CCID
                        ART.ClientID = ClientID
                        ART.CostCenterID = CCID
                        ART.Description = Desc
                        ' The credit bucket's token ties this record to the confirmation that is
                        ' finalized after that bucket posts.
                        ART.GLTransactionID = CRBucket.TokenID
                        ART.GroupID = 0
                        ART.PaymentType = PaymentTypes.CASH
                        ART.PostingCode = PostingCodeObj
                        ART.PostingCodeID = PostingCodeObj.ID
                        ART.PostingDate = PostingDate
                        ART.PrimaryOwnerDisplayName = Remitter
                        ART.RefNumber = RefNum
                        ART.Source = TransactionSources.Caliber
                        ART.TAcctID = TAcctID
                        ART.UnitAccountID = UAcctID

                        ' Each payment application attached to the pending deposit with this row's
                        ' GUID gets the same token and a posting date adjusted from the
                        ' transaction's date and client before being attached.
                        Dim pda As List(Of PendingDepositsCollection.PendingDeposit.PaymentApplication) = GetPendingDepositForGUID(piGuid).PaymentApplications
                        If pda IsNot Nothing Then
                            For Each a As PendingDepositsCollection.PendingDeposit.PaymentApplication In pda
                                'transactions need to be posted to the previous posting date related to the client accounting basis
                                a.GLTransactionID = CRBucket.TokenID
                                a.SetCorrectPostingDate(ART.PostingDate, ART.ClientID)
                                ART.AppliedPayments.Add(a)
                            Next
                        End If

                    ElseIf DepositType = DepositTypes.GeneralLedger_t Then

                        GLD = New GLDeposit
                        GLD.AddToDepositSlip = DepositSlip
                        GLD.Amount = Amount
                        GLD.BatchID = BatchID
                        GLD.ClientID = ClientID
                        GLD.CostCenterID = CCID
                        GLD.CreditGLAccountID = CRAccountID
                        GLD.DebitGLAccountID = DBAccountID
                        GLD.Description = Desc
                        GLD.GLTransactionID = CRBucket.TokenID
                        GLD.PostingDate = PostingDate
                        GLD.RefNumber = RefNum

                    End If

                    ' Transactions are stored only on the credit bucket; the debit bucket carries
                    ' just its Amount.
                    If ART IsNot Nothing Then CRBucket.ARTransactions.Add(ART)
                    If GLD IsNot Nothing Then CRBucket.GLDeposits.Add(GLD)

                    DBBucket.Amount += Amount
                    CRBucket.Amount += Amount

                Next

                Dim PostExceptions As New ArrayList
                Dim exit_bucket_loops As Boolean = False

                ' DepositBuckets are regrouped by ClientID into ClientBuckets in creation order.
                ' Each ClientBucket takes its ARBasis from the first deposit bucket found for that
                ' client.
                For Each cb As DepositBucket In DepositBuckets
                    Dim CliBucket As ClientBucket = Nothing
                    For Each thisClientBucket As ClientBucket In ClientBuckets
                        If thisClientBucket.ClientID = cb.ClientID Then CliBucket = thisClientBucket : Exit For
                    Next
                    If CliBucket Is Nothing Then
                        CliBucket = New ClientBucket(cb.ARBasis)
                        CliBucket.ClientID = cb.ClientID
                        ClientBuckets.Add(CliBucket)
                    End If
                    CliBucket.DepositBuckets.Add(cb)
                Next
                Dim arAuto As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                ' These two indices record where posting stopped, so the rollback below knows how
                ' far to undo.
                Dim failClientBucketIdx As Integer = 0
                Dim failDepositBucketIdx As Integer = 0
                For Each cbk As ClientBucket In ClientBuckets
                    For Each Deposit As DepositBucket In cbk.DepositBuckets
                        Dim PartialIDs As New ArrayList
                        ' Post fills PartialIDs and may add to PostExceptions; a False return
                        ' stops both loops.
                        If Not Deposit.Post(BatchID, BatchDescription, PartialIDs, PostExceptions) Then
                            exit_bucket_loops = True
                            failClientBucketIdx = ClientBuckets.IndexOf(cbk)
                            failDepositBucketIdx = cbk.DepositBuckets.IndexOf(Deposit)
                            Exit For
                        End If
                        cbk.PaymentIDs.AddRange(PartialIDs)
                        ' Only credit buckets finalize their token; the debit bucket of a pair
                        ' carries the same token. mTokenID is then cleared so that a later token
                        ' request starts fresh.
                        If Not exit_bucket_loops And Not Deposit.Debit Then
                            sSQL = "EXEC FinalizeTransactionConfirmation " & iNull(Deposit.TokenID, 1)
                            If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
                                exit_bucket_loops = True
                                failClientBucketIdx = ClientBuckets.IndexOf(cbk)
                                failDepositBucketIdx = cbk.DepositBuckets.IndexOf(Deposit)
                                Exit For
                            End If
                            mTokenID = 0
                        End If
                    Next

                    ' A failure leaves the outer loop before auto-application runs for the failing
                    ' client.
                    If exit_bucket_loops Then Exit For
                    ' Payments gathered from this client's buckets are auto-applied. This call can
                    ' write to eMsg, but the return value depends only on exit_bucket_loops.
                    If cbk.PaymentIDs.Count > 0 Then
                        Dim pctr = New Integer
                        pctr = 0
                        arAuto.RunAutoApplicationOfPaymentsByPaymentID(cbk.ClientID, cbk.PaymentIDs, cbk.ClientLastClosingDate, pctr, Nothing, DT, True, eMsg)
                    End If
                Next

                'If this part is reached where post = true has resulted in a fail state then client and deposit bucket processing was aborted
                ' Rollback any process records that were written before the failure occurred
                If exit_bucket_loops Then
                    Dim serr = ""
                    Try
                        ' Rollback covers every deposit bucket of the clients before the failing
                        ' one, and for the failing client buckets 0 through the failed one
                        ' inclusive. Example: a failure at client 1, bucket 2 undoes all buckets
                        ' of client 0 and buckets 0 to 2 of client 1.
                        For cidx = 0 To failClientBucketIdx
                            Dim cbk As ClientBucket = ClientBuckets.Item(cidx)
                            Dim startIdx As Integer = 0
                            If cidx < failClientBucketIdx Then
                                startIdx = cbk.DepositBuckets.Count - 1
                            Else
                                startIdx = failDepositBucketIdx
                            End If

                            For dbucIdx = 0 To startIdx
                                Dim db As DepositBucket = cbk.DepositBuckets.Item(dbucIdx)
                                ' Buckets without a token are skipped. A failed rollback call
                                ' appends its error to eMsg, and the loop goes on with the
                                ' remaining buckets.
                                If db.TokenID > 0 Then
                                    sSQL = "EXEC [RollbackARTransactions] " & iNull(db.TokenID, 1)
                                    If Not DT.ExecuteSQL(sSQL, serr, Nothing) Then
                                        eMsg = (eMsg & " Rollback failed: " & serr).Trim
                                    End If
                                End If
                            Next
                        Next

                    Catch rbex As Exception
                        ' An exception during rollback stops it at once and returns False with the
                        ' message appended.
                        serr = rbex.ToString
                        eMsg = (eMsg & " Rollback failed: " & rbex.Message).Trim
                        Return False
                    End Try
                End If

                ' This line is also reached after a rollback, so a failure returns False with eMsg
                ' holding the posting error plus any rollback errors.
                Return Not exit_bucket_loops
            Catch ex As Exception
                ' Any exception while grouping or posting becomes the error message, and the
                ' method returns False without rethrowing; no rollback runs on this path.
                eMsg = ex.Message
            End Try

            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry.Post")
        End Try
    End Function

    ''' <summary>
    ''' Finds the bucket matching all eight keys, or creates and registers a new one, so rows that
    ''' agree on every key accumulate in one bucket.
    ''' </summary>
    Private Function GetDepositBucket(ByVal EntryType As DepositTypes, ByVal ClientID As Integer, _
                                     ByVal Debit As Boolean, ByVal AccountID As Integer, _
                                     ByVal BankAccountID As Integer, ByVal CostCenterID As Integer, _
                                     ByVal PostingDate As Date, ByVal AddToDepositSlip As Boolean) As DepositBucket
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Deposit Entry", New Object() {EntryType, ClientID, Debit, AccountID, BankAccountID, CostCenterID, PostingDate, AddToDepositSlip}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim mBucket As DepositBucket

            For Each cb As DepositBucket In DepositBuckets
                ' Posting dates are compared as short date strings, so two rows on the same day
                ' with different times still match. Including EntryType in the key keeps AR and GL
                ' deposits in separate buckets.
                If cb.EntryType = EntryType And cb.ClientID = ClientID And cb.Debit = Debit And cb.AccountID = AccountID _
                                        And cb.BankAccountID = BankAccountID And cb.CostCenterID = CostCenterID _
                                        And cb.PostingDate.ToShortDateString = PostingDate.ToShortDateString _
                                        And cb.AddToDepositSlip = AddToDepositSlip Then
                    mBucket = cb
                    Exit For
                End If
            Next

            If mBucket Is Nothing Then
                mBucket = New DepositBucket(SharedObjects.Globals.GetClientARBasis(ClientID))
                mBucket.ClientID = ClientID
                mBucket.Debit = Debit
                mBucket.AccountID = AccountID
                mBucket.BankAccountID = BankAccountID
                mBucket.CostCenterID = CostCenterID
                ' The stored date is cut to its date part in the same way, so later comparisons
                ' produce the same string.
                mBucket.PostingDate = CDate(PostingDate.ToShortDateString)
                mBucket.AddToDepositSlip = AddToDepositSlip
                mBucket.EntryType = EntryType

                DepositBuckets.Add(mBucket)
                ' Clearing mTokenID makes the caller request a new token when neither bucket of
                ' the current row carries one.
                mTokenID = 0
            End If

            Return mBucket
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposit Entry")
        End Try
    End Function

#End Region

End Class
