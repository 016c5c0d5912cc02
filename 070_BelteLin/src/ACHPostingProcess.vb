' Posts a batch of ACH payment items as AR transactions. PostACH walks the batch items sorted by
' client and resolves each client's primary payment posting code and cost center. It groups the
' items into ARBucket objects keyed by client, posting code, cost center and description, and
' attaches an applied payment to a charge when that charge's open balance matches the payment
' exactly. Whenever the client changes, the buckets built so far go to LaunchBucketPostThreaded,
' which starts a thread running PostBuckets on them. PostACH then waits for every thread in
' mThreads to finish before it runs CommitACHBatch and raises an alert. PostBuckets posts each
' bucket through TransactionProcess, marks the ACH items committed, groups the applied payments
' with GetAPProcess and posts those groups, and every stage reports progress through
' PostACHStatus.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo

Public Class ACHPostingProcess

    ''' <summary>
    ''' Carries what one worker thread needs: connection settings so it can build its own Data
    ''' object, the bucket list, and the posting date. It also carries ermsg, where PostBuckets
    ''' writes its failure text, because a thread start gives it no ByRef string to write to.
    ''' </summary>
    Private Class BucketPost
        Public CNSTring As String = ""
        Public WSURL As String = ""
        Public CNType As Enums.ConnectionTypes
        ''' <summary>
        ''' Holds the same ArrayList object PostACH filled; after launching, PostACH points its own
        ''' variable at a new list, so this one is not added to again.
        ''' </summary>
        Public BCKTS As ArrayList
        Public SelPostDate As DateTime
        Public ermsg As String = ""
        Public InstanceID As Integer = 0
    End Class
    ''' <summary>
    ''' Raised both on the caller's thread and on worker threads from PostBuckets and forwarded
    ''' child events, so handlers can run on any of those threads.
    ''' </summary>
    Public Event PostACHStatus(ByVal status As String, ByVal percent As Integer)

    ''' <summary>
    ''' Incremented once per launched thread and never reset, so instance numbers keep rising across
    ''' calls.
    ''' </summary>
    Private mInstanceID As Integer = 0
    ''' <summary>
    ''' Created lazily by the first launch; PostACH's wait loop empties it again.
    ''' </summary>
    Private mThreads As List(Of Threading.Thread)

    ''' <summary>
    ''' ACHBatchID goes to CommitACHBatch, iBatchID is stamped on every ARTransaction, and dr
    ''' supplies BankName and ACHBatchDate for the alert text. Returns False with ermsg set on the
    ''' first failure seen on this thread.
    ''' </summary>
    Public Function PostACH(ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes _
                                  , ByVal ACHBatchID As Integer, ByVal dsBatch As DataSet, ByVal SelPostDate As DateTime _
                                    , ByVal dr As DataRow, ByVal iBatchID As Integer, ByRef ermsg As String) As Boolean

        Try
            Dim localdt As New Data(cnstring, wsurl, cntype)

            '*****************************************
            'Build Posting Code - Cost Center Buckets
            '****************************************
            RaiseEvent PostACHStatus("Loading ACH base data", 0)

            Dim arBuckets As New ArrayList

            Dim selBucket As ARBucket = Nothing
            Dim selPostingCode As PostingCode = Nothing
            Dim selCCID As Integer = 0

            Dim curClientID As Integer = 0
            Dim curClient As DataSet = Nothing
            Dim curDV As DataView = Nothing

            Dim curDesc As String = ""
            Dim sql As String = ""

            ' Sorting by ClientID keeps each client's items together, which the client-change
            ' tests at the loop head and at the bucket switch rely on: posting codes are loaded
            ' once per client and buckets are flushed once per client.
            Dim achdr() As DataRow = dsBatch.Tables("BatchItems").Select("", "ClientID")
            Dim icounter As Integer = 0

            'Select data in bulk, rather than 1 by 1 for performance
            Dim dsB As New DataSet

            'Get unit balance data
            Dim batchTransKeys As New Dictionary(Of String, DataTable)
            ' Distinct ARTransactionIDs, with the column renamed ID, become the @ArTransactionIDs
            ' table input, so open balances for the whole batch come back in one call.
            Dim dtTrans As DataTable = dsBatch.Tables("BatchItems").DefaultView.ToTable(True, "ARTransactionID")
            dtTrans.Columns(0).ColumnName = "ID"
            batchTransKeys.Add("@ArTransactionIDs", dtTrans)

            ' An empty parameter array, because only the table input is sent.
            Dim spparams As OleDb.OleDbParameter() = New ArrayList().ToArray(GetType(OleDb.OleDbParameter))
            Common_Objects.Globals.DT.ExecuteSPFillWithTableInputs(batchTransKeys, spparams, "[GetACHOpenBalancesForProcessByARTransactionIDs]", "UnitBalances", dsB, ermsg)

            ' Sorted by ARTransactionID so FindRows below can look up all open-balance rows for
            ' one charge.
            curDV = New DataView(dsB.Tables("UnitBalances"), "", "ARTransactionID", DataViewRowState.CurrentRows)

            RaiseEvent PostACHStatus("Loading ACH base data", 100)

            For Each dr1 As DataRow In achdr
                ' curClientID starts at 0, so the first item with a nonzero client always loads
                ' posting codes.
                If Not (curClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))) Then


                    curClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))
                    curClient = New DataSet

                    sql = "EXEC [LoadPrimaryPaymentPostingCodeForClient] " & AlmeVo.xNullFunctions.iNull(dr1("ClientID"), 1)
                    If Not localdt.SelectFill(sql, "PCS", curClient, ermsg) Then Return False

                    ' With no primary posting code, the whole posting stops; buckets of clients
                    ' earlier in the sort may already have been handed to threads.
                    If curClient.Tables("PCS").Rows.Count = 0 Then
                        Dim clnt As String = ""
                        sql = "SELECT ClientName FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(curClientID, 1)
                        localdt.SelectScalarString(sql, clnt, "")
                        ermsg = "There is not a Primary Bank Link configured for " & clnt & ", the system is unable to post the ACH transactions."
                        Return False
                    End If

                    ' Only the first returned posting code is used.
                    For Each drPCS As DataRow In curClient.Tables("PCS").Rows
                        selPostingCode = New PostingCode(drPCS)
                        selCCID = selPostingCode.CostCenterIDByGroup(AlmeVo.xNullFunctions.iNull(dr1("GroupID")))
                        Exit For
                    Next

                    ' An item-level cost center overrides the group's for this first item.
                    If AlmeVo.xNullFunctions.iNull(dr1("CostCenterID")) > 0 Then
                        selCCID = AlmeVo.xNullFunctions.iNull(dr1("CostCenterID"))
                    End If

                End If


                ' Description falls back in order: item Description, then the posting code's
                ' LineItemDescription, then its PostingCode text; for example, a blank item with a
                ' blank LineItemDescription and code "ACH" gets "ACH".
                curDesc = IIf(AlmeVo.xNullFunctions.sNull(dr1("Description")) = "", IIf(selPostingCode.LineItemDescription = "", selPostingCode.PostingCode, selPostingCode.LineItemDescription), AlmeVo.xNullFunctions.sNull(dr1("Description")))
                ' Recomputed for every item: a nonzero group cost center wins, otherwise the
                ' item's CostCenterID is used, since the first and last branches give the same
                ' value. Example: group cost center 12 and item 7 gives 12, even though the
                ' client-change block chose 7.
                If AlmeVo.xNullFunctions.iNull(dr1("CostCenterID")) = 0 And selPostingCode.CostCenterIDByGroup(AlmeVo.xNullFunctions.iNull(dr1("GroupID"))) = 0 Then
                    selCCID = AlmeVo.xNullFunctions.iNull(dr1("CostCenterID"))
                ElseIf selPostingCode.CostCenterIDByGroup(AlmeVo.xNullFunctions.iNull(dr1("GroupID"))) <> 0 Then
                    selCCID = selPostingCode.CostCenterIDByGroup(AlmeVo.xNullFunctions.iNull(dr1("GroupID")))
                Else
                    selCCID = AlmeVo.xNullFunctions.iNull(dr1("CostCenterID"))
                End If


                'Create a primary bucket as needed.  Give the ability to split arbuckets at a fairly low level.  Allows it to thread.
                Dim makenewbucket As Boolean = False
                ' When the current bucket no longer matches on client, posting code, cost center
                ' and description, the list is searched for a matching bucket; only a client
                ' change marks that a fresh batch of buckets is needed.
                If Not (selBucket Is Nothing) AndAlso (Not (selBucket.ClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))) Or Not (selBucket.PCID1 = selPostingCode.ID) Or Not (selBucket.CCID = selCCID) Or selBucket.Description <> curDesc) Then
                    If selBucket.ClientID <> AlmeVo.xNullFunctions.iNull(dr1("ClientID")) Then
                        makenewbucket = True
                    End If
                    selBucket = Nothing

                    For Each bucket As ARBucket In arBuckets
                        If (bucket.ClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))) And (bucket.PCID1 = selPostingCode.ID) And (bucket.CCID = selCCID) And (bucket.Description = curDesc) Then
                            selBucket = bucket
                            Exit For
                        End If
                    Next
                End If

                ' On a client change the list holds only the previous client's buckets, so the
                ' search finds nothing and those buckets are launched on their own thread.
                If makenewbucket And selBucket Is Nothing Then
                    If arBuckets.Count > 0 Then
                        If LaunchBucketPostThreaded(localdt, arBuckets, SelPostDate, ermsg) = False Then Return False
                        arBuckets = New ArrayList
                    End If
                End If


                'Create a bucket as needed (only once per posting code)
                If (selBucket Is Nothing) Then
                    selBucket = New ARBucket
                    selBucket.ClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))
                    selBucket.PCID1 = selPostingCode.ID
                    selBucket.PostingCode = selPostingCode
                    selBucket.CCID = selCCID
                    selBucket.Description = IIf(AlmeVo.xNullFunctions.sNull(dr1("Description")) = "", IIf(selPostingCode.LineItemDescription = "", selPostingCode.PostingCode, selPostingCode.LineItemDescription), AlmeVo.xNullFunctions.sNull(dr1("Description")))
                    selBucket.PostingDate = SelPostDate
                    arBuckets.Add(selBucket)

                    curDesc = selBucket.Description
                End If

                Dim arTrans As New ARTransaction
                arTrans.ARBasis = AlmeVo.xNullFunctions.iNull(dr1("AccountingBasis"))
                ' The payment posts as a negative AR amount while its applied payment keeps the
                ' positive value; for example, 150 gives -150 and 150.
                arTrans.Amount = xNullFunctions.decNull(dr1("Amount")) * -1
                arTrans.BatchID = iBatchID
                arTrans.ClientID = AlmeVo.xNullFunctions.iNull(dr1("ClientID"))
                arTrans.PostingCode = selPostingCode
                arTrans.PostingCodeID = selPostingCode.ID
                arTrans.CostCenterID = selCCID
                arTrans.PaymentType = Enums.PaymentTypes.ACH
                arTrans.Description = curDesc
                arTrans.PostingDate = SelPostDate
                arTrans.Source = Enums.TransactionSources.ACH
                arTrans.SplitLinkID = 0
                arTrans.TAcctID = AlmeVo.xNullFunctions.iNull(dr1("TacctID"))
                arTrans.UnitAccountID = AlmeVo.xNullFunctions.iNull(dr1("UnitAccountID"))
                arTrans.ACHItemID = AlmeVo.xNullFunctions.iNull(dr1("ACHBatchPaymentID"))
                arTrans.SkipAppliedPayments = True

                Dim ap As New AppliedPayment(1)
                ap.Amount = xNullFunctions.decNull(dr1("Amount"))
                ap.ARTransChargeID = AlmeVo.xNullFunctions.iNull(dr1("ARTransactionID"))
                ' Tag carries the charge's posting code; PostBuckets uses it to find GL accounts
                ' and skips applied payments whose Tag is 0.
                ap.Tag = AlmeVo.xNullFunctions.iNull(dr1("ChargePostingCodeID"))
                ap.ARTransChargeCCID = AlmeVo.xNullFunctions.iNull(dr1("CostCenterID"))

                'Link a primary unit based on a previous rent transaction by amount.  This will tie it to the unit, but may not be perfectly correct.
                If ap.ARTransChargeID > 0 Then
                    Dim bFound As Boolean = False
                    ' The applied payment is kept only if some open-balance row for the charge has
                    ' Amount minus TotalAP exactly equal to the payment. For example, 500 - 200 =
                    ' 300, so a 300 payment links and a 250 payment posts with no applied payment.
                    Dim curRow() As DataRowView = curDV.FindRows(AlmeVo.xNullFunctions.iNull(ap.ARTransChargeID, 1))
                    For Each dv1 As DataRowView In curRow
                        If (xNullFunctions.decNull(dv1("Amount")) - xNullFunctions.decNull(dv1("TotalAP"))) = ap.Amount Then
                            bFound = True
                        End If
                    Next
                    If bFound Then arTrans.AppliedPayments.Add(ap)
                End If

                selBucket.ARTransactions.Add(arTrans)

                icounter += 1
                ' The division yields a Double that is converted to Integer for the event; for
                ' example, item 1 of 3 reports 33.
                RaiseEvent PostACHStatus(String.Format("Processing ACH Transactions - item {0} of {1}", icounter, achdr.Length), icounter * 100 / achdr.Length)
            Next

            RaiseEvent PostACHStatus("Posting ACH Transactions", 0)

            ' Flushes the last client's buckets, which no client change ever triggered.
            If arBuckets.Count > 0 Then
                If LaunchBucketPostThreaded(localdt, arBuckets, SelPostDate, ermsg) = False Then Return False
                arBuckets = New ArrayList
            End If

            'Wait for the threads to complete
            Try
                ' With an empty batch no thread was launched, mThreads is still Nothing, and
                ' reading Count throws into the Catch below, so execution goes on to the commit.
                ' Otherwise each pass removes one finished thread; with mx 4, the first removal
                ' reports 25.
                Dim mx As Integer = mThreads.Count
                Do While (mThreads.Count > 0)
                    For Each thrd As System.Threading.Thread In mThreads
                        If thrd.IsAlive = False Then
                            ' Exit For follows at once because removing an item invalidates the
                            ' running enumerator.
                            mThreads.Remove(thrd)
                            RaiseEvent PostACHStatus("Posting ACH Transactions", (mx - mThreads.Count) * 100 / mx)
                            Exit For
                        End If
                    Next
                Loop
            Catch ex As Exception
                'Just catch and swallow the exception.  It will run itself off
            End Try


            ' The upper bound 1 gives two slots, for @BatchID and @UserID.
            Dim ap2(1) As OleDb.OleDbParameter
            Dim appb As New OleDb.OleDbParameter
            appb.DbType = DbType.Int32
            appb.ParameterName = "@BatchID"
            appb.Value = ACHBatchID
            ap2(0) = appb

            appb = New OleDb.OleDbParameter
            appb.DbType = DbType.Int32
            appb.ParameterName = "@UserID"
            appb.Value = SharedObjects.Globals.gUsr.RefID
            ap2(1) = appb

            ' Runs only after the wait loop, so every thread has finished marking its items
            ' committed first.
            If Not localdt.ExecuteSP("CommitACHBatch", ap2, ermsg) Then Return False

            Dim alrt As New Alerts.Alert
            alrt.AlertDate = DateTime.Now
            alrt.AlertText = "An ACH file for " & AlmeVo.xNullFunctions.sNull(dr.Item("BankName")) & " from " & AlmeVo.xNullFunctions.dNull(dr("ACHBatchDate")) & " has been posted."
            alrt.AlertEventType = Enums.AlertEventTypes.Generic

            Globals.AlertEngine(cnstring, wsurl, cntype, "").ProcessAlert(alrt, False)

        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try


        Return True

    End Function

    ''' <summary>
    ''' Copies the connection settings rather than the Data object itself, so each thread opens its
    ''' own; the thread is started before it is added to mThreads.
    ''' </summary>
    Private Function LaunchBucketPostThreaded(ByVal localdt As Data, ByRef arBuckets As ArrayList, ByVal selpostdate As DateTime _
                                              , ByRef ermsg As String) As Boolean
        Try
            Dim bp As New BucketPost
            bp.CNSTring = localdt.ConnectionString
            bp.WSURL = localdt.URL
            bp.CNType = localdt.ConnectionType
            bp.BCKTS = arBuckets
            bp.SelPostDate = selpostdate

            mInstanceID += 1
            bp.InstanceID = mInstanceID

            ' PostBuckets receives bp through the Object parameter of the thread start, and its
            ' Boolean result is discarded.
            Dim bpThread As System.Threading.ParameterizedThreadStart = New System.Threading.ParameterizedThreadStart(AddressOf PostBuckets)
            Dim thrd As New System.Threading.Thread(bpThread)
            thrd.Start(bp)

            If mThreads Is Nothing Then mThreads = New List(Of System.Threading.Thread)
            mThreads.Add(thrd)
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Forwards progress from TransactionProcess and AppliedPaymentProcess to PostACHStatus on the
    ''' thread that raised it.
    ''' </summary>
    Private Sub OnPostArStatusChanged(ByVal message As String, ByVal percent As Integer)

        RaiseEvent PostACHStatus(message, percent)

    End Sub

    Private Function PostBuckets(ByVal bp As BucketPost) As Boolean

        Try

            ' Its own Data instance, built from the copied settings, so threads do not share one
            ' connection object.
            Dim localdt As New Data(bp.CNSTring, bp.WSURL, bp.CNType)

            Dim arBuckets As ArrayList = bp.BCKTS
            Dim sql As String = ""

            ' The committed-flag updates are gathered across all buckets and run in one
            ' ExecuteMultiple call after every bucket has posted.
            Dim sqlInserts As New ArrayList

            Dim arAPs As New List(Of AppliedPaymentProcess)

            For Each bucketX As ARBucket In arBuckets

                Dim ds As New DataSet
                ' Loads all of the client's posting codes so each applied payment's charge code,
                ' held in Tag, can be resolved to GL accounts.
                sql = "EXEC LoadPostingCodes " & AlmeVo.xNullFunctions.iNull(bucketX.ClientID, 1)
                If localdt.SelectFill(sql, "PCS", ds, bp.ermsg) = False Then Return False

                ' Built with the bucket's cost center; Amount is the bucket's Total.
                Dim at As New TransactionProcess(bucketX.CCID)
                at.ARTransactions = bucketX.ARTransactions 'Don't rebuild these, as we've already added in the applied payments which we need to preserve.
                at.Amount = bucketX.Total
                at.Description = bucketX.Description
                at.PostingCode = bucketX.PostingCode
                at.PostingDate = bucketX.PostingDate
                at.Source = GeneralLedgerEntry.GLSources.ARProcess
                ' A handler is attached to each bucket's process so its progress reaches
                ' PostACHStatus.
                AddHandler at.PostArStatusChanged, AddressOf OnPostArStatusChanged

                If at.PostAR(localdt, 0, bp.ermsg) = False Then Return False

                Dim aritem As Integer = 0

                For Each artrans As ARTransaction In at.ARTransactions

                    'Mark the ACH item as committed
                    sqlInserts.Add("UPDATE ACHBatchPayments SET Committed = 1 WHERE ACHBatchPaymentID = " & AlmeVo.xNullFunctions.iNull(artrans.ACHItemID, 1))

                    ' The payment's ID is read after PostAR; an applied payment is queued below
                    ' only if that ID is positive.
                    For Each ap As AppliedPayment In artrans.AppliedPayments

                        If ap.Tag > 0 Then

                            'Link the ARTransactionID to the primary transaction
                            ap.ARTransPaymentID = artrans.ID

                            'Get the GL Accounts for the AP
                            Dim apdebitacct As Integer = 0
                            Dim apcreditacct As Integer = 0

                            Dim cccid1 As Integer = artrans.CostCenterID

                            ' Only the first matching row is used; with no match both accounts
                            ' stay 0 and the applied payment is skipped.
                            Dim userows() As DataRow = ds.Tables("PCS").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(ap.Tag, 1))

                            For pcrow As Integer = 0 To userows.Length - 1
                                Dim dr As DataRow = userows(pcrow)
                                ' Cash basis debits the payment posting code's credit account and
                                ' credits the charge code's debit account; any other basis uses
                                ' the charge code's own debit and credit accounts.
                                If artrans.ARBasis = Enums.AccountingBasis.CashBasis Then
                                    apdebitacct = artrans.PostingCode(localdt).CreditGLAcctID
                                    apcreditacct = AlmeVo.xNullFunctions.iNull(dr.Item("DebitGLAcctID"))
                                Else
                                    apdebitacct = AlmeVo.xNullFunctions.iNull(dr.Item("DebitGLAcctID"))
                                    apcreditacct = AlmeVo.xNullFunctions.iNull(dr.Item("CreditGLAcctID"))
                                End If
                                Exit For
                            Next

                            If apdebitacct > 0 And apcreditacct > 0 Then
                                ' Only applied payments not yet saved, linked to both a charge and
                                ' a payment, and without a GL transaction are queued.
                                If (ap.ID <= 0 And ap.ARTransChargeID > 0 And ap.ARTransPaymentID > 0) Then
                                    If ap.GLTransactionID <= 0 Then
                                        ' The debit cost center is the payment's and the credit
                                        ' cost center is the charge's.
                                        GetAPProcess(arAPs, bucketX.ClientID, apdebitacct, apcreditacct, artrans.CostCenterID _
                                                 , ap.ARTransChargeCCID, bp.SelPostDate, localdt).AppliedPaymentsList.Add(ap)
                                    End If
                                End If
                            End If
                        End If
                    Next

                    aritem += 1
                    ' The percentage restarts at 0 for each bucket.
                    RaiseEvent PostACHStatus("Preparing ACH Batch Payments " & aritem & " of " & at.ARTransactions.Count, aritem * 100 / at.ARTransactions.Count)
                Next

            Next


            If sqlInserts.Count > 0 Then
                RaiseEvent PostACHStatus("Executing ACH Batch Payments", 0)
                If Not localdt.ExecuteMultiple(sqlInserts, bp.ermsg) Then Return False
                RaiseEvent PostACHStatus("Executing ACH Batch Payments", 100)
            End If

            'Commit the applied payments as you go
            RaiseEvent PostACHStatus("Posting GL Entries", 0)
            ' GL entries for applied payments post only after all the committed updates have
            ' succeeded.
            For Each ap As AppliedPaymentProcess In arAPs
                AddHandler ap.PostAppliedPaymentStatus, AddressOf OnPostArStatusChanged
                If Not ap.Post(localdt, bp.ermsg) Then Return False
            Next
            RaiseEvent PostACHStatus("Posting GL Entries", 100)

            arBuckets = New ArrayList

        Catch ex As Exception
            bp.ermsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns the existing process with the same debit and credit accounts, both cost centers and
    ''' posting date, or creates one and appends it, so applied payments sharing those values post
    ''' together.
    ''' </summary>
    Private Function GetAPProcess(ByRef arAP As List(Of AppliedPaymentProcess), ByVal clntid As Integer _
                                 , ByVal dAcctID As Integer, ByVal cAcctID As Integer, ByVal dccID As Integer _
                                 , ByVal cccID As Integer, ByVal selPostDate As Date, ByVal localdt As Data) As AppliedPaymentProcess

        For Each appr As AppliedPaymentProcess In arAP
            If appr.DebitGLAccountID = dAcctID And appr.CreditGLAccountID = cAcctID And appr.CreditCostCenterID1 = cccID And appr.DebitCostCenterID1 = dccID And appr.PostingDate = selPostDate Then Return appr
        Next

        Dim ap As New AppliedPaymentProcess(clntid, dAcctID, cAcctID, dccID _
                                            , cccID, selPostDate, GeneralLedgerEntry.GLSources.ARProcess, localdt)
        arAP.Add(ap)
        Return ap

    End Function


End Class
