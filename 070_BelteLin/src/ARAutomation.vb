' Imports lockbox payment rows as accounts-receivable postings and applies posted payments to open
' charges. RunLockboxImportProc turns each input row with a nonzero credit into a transaction.
' ParseOutTransactions expands each one into per-transaction-account lines. The lines are grouped
' by client, posting code, date, account and cost center, and each group posts through
' RunTheseTransactions; if a group fails, the tokens of the groups already posted are rolled back.
' The import then closes zero-balance delinquencies, saves a lockbox report and may raise an
' alert. The auto-application methods match payments to debits greedily, collect the applications
' into AppliedPaymentProcess buckets keyed by GL accounts, cost centers and date, and post them.
Imports System.Data.OleDb
Imports CommonClasses.Globals
Imports Common_Objects.Globals
Imports Common_Objects
Imports System.IO
Imports SharedObjects
Imports AlmeVo

Public Class ARAutomation
    Private mDTerrors As DataTable
    ''' <summary>
    ''' Cache of ClientAB entries, one per client whose accounting basis has been read during an
    ''' import. It lives on the instance, so later imports on the same object reuse a client's basis
    ''' without reading the database again.
    ''' </summary>
    Private arClientBasis As New ArrayList
    ''' <summary>
    ''' Holds the lockbox report from the last RunLockBoxReport run, exposed through the Report
    ''' property; it stays Nothing until a report has run successfully.
    ''' </summary>
    Private mRB As CommonClasses.ReportBase
    Private mNowDate
    ''' <summary>
    ''' AddLog writes only when this path is non-empty and mVerbose is True; either one alone
    ''' produces no output.
    ''' </summary>
    Private mLogpath As String = ""
    Private mVerbose As Boolean = False
    Private mArUsedTransactionIDs As ArrayList

    ''' <summary>
    ''' Stores the caller's user in gUsr, which is not a member of this class, so other code reading
    ''' that global sees the same user. A Nothing user is replaced by a placeholder with RefID -1
    ''' and the Administrator property, so later calls such as CloseDelinquency still have a user ID
    ''' to pass.
    ''' </summary>
    Public Sub New(ByVal u As SharedObjects.Usr, ByVal cnString As String)
        gUsr = u
        If gUsr Is Nothing Then
            gUsr = New SharedObjects.Usr
            gUsr.RefID = -1
            gUsr.AddProp("Administrator")
        End If
    End Sub

    ''' <summary>
    ''' Assigns the given user to the global gUsr as is; unlike the other constructor, it creates no
    ''' placeholder when the user is Nothing.
    ''' </summary>
    Public Sub New(ByVal u As SharedObjects.Usr)
        gUsr = u
    End Sub

    Public Property LogPath() As String
        Get
            Return mLogpath
        End Get
        Set(ByVal value As String)
            mLogpath = value
        End Set
    End Property

    Public Property VerboseLogging() As Boolean
        Get
            Return mVerbose
        End Get
        Set(ByVal value As Boolean)
            mVerbose = value
        End Set
    End Property

    ''' <summary>
    ''' The form the admin dashboard calls with named arguments (one record posted at a time): imghdrid
    ''' receives the count of posted items, nPostingID the new report ID, documentID is the lockbox file.
    ''' Payment applications are not run (as in the bank imports); bTestMode and nRejectsLevel are not
    ''' used by the import. documentID is a Long so that positional callers keep the overload below.
    ''' </summary>
    Public Function RunLockboxImportProc(ByVal LBFileName As String, ByVal recs As DataTable, ByRef imghdrid As Integer, ByVal description As String, ByVal pConnectionString As String, ByVal pUrl As String, ByVal pConnectionType As AlmeVo.Enums.ConnectionTypes, ByVal bTestMode As Boolean, ByVal nRejectsLevel As Integer, ByVal nLockboxSource As AlmeVo.Enums.LockboxSources, ByRef nPostingID As Integer, ByVal documentID As Long, ByRef sError As String) As Boolean
        ' Forwards positionally. Payment applications are forced off, and documentID becomes the
        ' LockboxFileID through CInt, which throws OverflowException for values outside the
        ' Integer range. The bank batch ID is 0, so lockbox records get no BankBatchID, and
        ' imghdrid is passed ByRef as the transaction counter.
        Return RunLockboxImportProc(LBFileName, recs, imghdrid, description, pConnectionString, pUrl, pConnectionType, False, CInt(documentID), nLockboxSource, nPostingID, 0, sError)
    End Function

    ''' <summary>
    ''' Runs the import in a fixed order: batch ID, delinquency flags on the input, building
    ''' transactions from rows, splitting, grouping and posting, delinquency cleanup, report and
    ''' alert. It returns False on the first hard failure, with erMsg holding details. TransCount is
    ''' only incremented, never reset, so any starting value is added to; NewReportID receives the
    ''' saved report's ID.
    ''' </summary>
    Public Function RunLockboxImportProc(ByVal strImportDefinitionName As String, ByVal dtInput As DataTable, ByRef TransCount As Integer, ByVal OptionalDescription As String, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal bRunPaymentApplications As Boolean, ByVal LockboxFileID As Integer, ByVal source As AlmeVo.Enums.LockboxSources, ByRef NewReportID As Integer, ByVal BankBatchID As Integer, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()

        Try
            Dim ar As CaliberData.Data = Nothing
            Dim sql As String = ""
            Try
                ' erMsg doubles as a progress marker: at each checkpoint it is overwritten with
                ' the current step number, so the value left in erMsg shows how far the import
                ' got. Steps count up from 900 before the row loop, each row restarts at 1000 and
                ' appends its own steps, and later checkpoints overwrite again.
                Dim step1 As Integer = 900
                erMsg = step1.ToString & vbCrLf
                step1 += 1
                ar = New CaliberData.Data(cnString, wsURLStr, cnType)
                Dim clientsfortheday As New ArrayList
                Dim batchID As Integer

                'Get Batchid
                If Not GetNextBatchID(1, strImportDefinitionName, Now, "", ar, batchID, erMsg) Then Return False

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                Dim dtDelinquencyStatus As DataTable = Nothing
                erMsg = step1.ToString & vbCrLf
                step1 += 1

                ' Loads the delinquency stage code and accounting-hold flag for unit accounts. If
                ' the fill returns no rows, the copy loop below does nothing and DelCode and
                ' AccountingHold stay DBNull on every input row.
                sql = "EXEC [GetAllClientDelinquencyStatuses]"
                If dtDelinquencyStatus Is Nothing Then
                    dtDelinquencyStatus = New DataTable
                    ar.SelectFillTable(sql, dtDelinquencyStatus, erMsg, "")
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                ' Both columns must exist before the copy loop assigns into them. Adding them only
                ' when missing keeps a second run over the same table from failing on a duplicate
                ' column.
                If Not dtInput.Columns.Contains("DelCode") Then dtInput.Columns.Add("DelCode", GetType(String))
                If Not dtInput.Columns.Contains("AccountingHold") Then dtInput.Columns.Add("AccountingHold", GetType(Boolean))

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                ' Copies each status row onto every input row whose AccountNumber equals its
                ' UnitAccountID, using a DataTable.Select filter built from the ID. Several
                ' lockbox rows for one account therefore all receive the same hold flag and stage
                ' code.
                For Each row As DataRow In dtDelinquencyStatus.Rows
                    Dim aRows As DataRow() = dtInput.Select("AccountNumber = " & xNullFunctions.sNull(row("UnitAccountID"), 1, True))
                    For Each row_input As DataRow In aRows
                        row_input("AccountingHold") = row("AccountingHold")
                        row_input("DelCode") = row("StageCode")
                    Next
                Next

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                If dtInput IsNot Nothing Then
                    ' Failed and FailedReason are added as a pair when Failed is missing.
                    ' AcceptChanges then marks all rows as unchanged, including the DelCode and
                    ' AccountingHold values just written.
                    If Not dtInput.Columns.Contains("Failed") Then
                        dtInput.Columns.Add("Failed", GetType(Boolean))
                        dtInput.Columns.Add("FailedReason", GetType(String))
                        dtInput.AcceptChanges()
                    End If
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                ' Posting codes already loaded during this call, searched by ID so each distinct
                ' code is normally read from the database once. A lookup that returns Nothing is
                ' not cached and is retried for the next row that uses that code.
                Dim uniquePaymentPostingCodes As New ArrayList
                ' Transactions that passed validation; only these reach ParseOutTransactions and
                ' posting.
                Dim arInput As New ArrayList


                For Each row As DataRow In dtInput.Rows
                    Try
                        step1 = 1000
                        erMsg = step1.ToString & vbCrLf
                        step1 += 1
                        ' Rows with a zero CreditAmount are skipped silently: they are neither
                        ' posted nor marked Failed, but they stay in dtInput and so still appear
                        ' in the lockbox report.
                        If Not xNullFunctions.decNull(row("CreditAmount")) = 0 Then
                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1

                            Dim t As New ARTransaction
                            t.BatchID = batchID
                            t.Amount = xNullFunctions.decNull(row("CreditAmount"))
                            t.Description = xNullFunctions.sNull(row("Description"))

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1

                            ' RecordID and LockboxCheckType are optional columns. A conversion
                            ' error here is only logged, so the row still posts without those
                            ' values.
                            Try
                                If row.Table.Columns.Contains("RecordID") Then
                                    t.LockboxRecordID = xNullFunctions.lNull(row("RecordID"))
                                End If

                                If row.Table.Columns.Contains("LockboxCheckType") Then
                                    t.QUAVENOLockboxType = xNullFunctions.iNull(row("LockboxCheckType"))
                                End If

                            Catch ex As Exception
                                AddLog($"[{DateTime.Now}]: (DEBUG) {ex.Message}.")
                            End Try

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1

                            ' Only the sources tested here carry an extra matching value. One
                            ' reads it from ExtraData, the other two from AttributeData; both end
                            ' up in t.ExtraData, which ParseOutTransactions copies onto every
                            ' split line.
                            If source = AlmeVo.Enums.LockboxSources.JHA Then
                                If row.Table.Columns.Contains("ExtraData") Then
                                    'JHA lockbox could contain multiple amounts from the same unit account ID in the same batch. Qty 2 clients tend to rent from the mgmt co and we need to match more data to unclear the CCID.
                                    'So it will pass extra data from JHA lockbox importer, where the extra data will be teh client rented from ID, to later cleraify the CCID used for posting.
                                    'This of course is only invoked when the lockbox is JHA :)
                                    t.ExtraData = xNullFunctions.sNull(row("ExtraData"))
                                End If
                            ElseIf source = AlmeVo.Enums.LockboxSources.RealPage Or source = AlmeVo.Enums.LockboxSources.Bankmobile Then
                                If row.Table.Columns.Contains("AttributeData") Then
                                    'REALPAGE AVR
                                    '   Matching transactions to a correct cost center ID from multiple generations of tenant bank accounts
                                    '   under different child clients was a challenge. 
                                    t.ExtraData = xNullFunctions.sNull(row("AttributeData"))
                                End If

                            End If
                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1

                            'JHA lockbox importing updated as of 5/28/2015
                            If OptionalDescription <> "" Then
                                t.Description = OptionalDescription
                                row("Description") = OptionalDescription
                            End If

                            t.PaymentType = AlmeVo.Enums.PaymentTypes.Payment
                            ' The posting code ID comes from the row. The code object is then
                            ' taken from this call's cache when present, or loaded by ID below.
                            t.PostingCodeID = xNullFunctions.iNull(row("PostingCode"))

                            For Each pc As CaliberData.PostingCode In uniquePaymentPostingCodes
                                If t.PostingCodeID = pc.ID Then
                                    t.PostingCode = pc
                                    Exit For
                                End If
                            Next


                            ' When t.PostingCode(ar) is still Nothing after the cache search, the
                            ' code is fetched by ID and, if found, added to the cache for later
                            ' rows.
                            If t.PostingCode(ar) Is Nothing Then
                                Dim postingcode As CaliberData.PostingCode = GetPostingCodeFromID(t.PostingCodeID, ar)
                                If postingcode IsNot Nothing Then uniquePaymentPostingCodes.Add(postingcode)
                                t.PostingCode = postingcode
                            End If

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1
                            ' PostingDate becomes part of the grouping key used before posting, so
                            ' rows with different dates never post in the same group.
                            t.PostingDate = xNullFunctions.dNull(row("PostingDate"))
                            t.RefNumber = xNullFunctions.sNull(row("RefNumber"))

                            t.Source = AlmeVo.Enums.TransactionSources.Lockbox
                            t.UnitAccountID = xNullFunctions.iNull(row("AccountNumber"))
                            ' SourceRow links back to the input row, so RunTheseTransactions can
                            ' mark it Failed if its group cannot post.
                            t.SourceRow = row

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1
                            If row.Table.Columns.Contains("GroupID") Then
                                t.GroupID = xNullFunctions.iNull(row("GroupID"))
                            End If

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1
                            ' Without a TAcctID column the transaction uses 0, which
                            ' ParseOutTransactions resolves to the client's default transaction
                            ' account.
                            If row.Table.Columns.Contains("TAcctID") Then
                                t.TAcctID = xNullFunctions.iNull(row("TAcctID"))
                            Else
                                t.TAcctID = 0
                            End If

                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1
                            ' The cost center depends on the posting code and the row's GroupID. A
                            ' failure here is appended to erMsg but does not stop the row, which
                            ' keeps whatever CostCenterID it already had.
                            Try
                                If t.PostingCode(ar) IsNot Nothing Then t.CostCenterID = t.PostingCode(ar).CostCenterIDByGroup(t.GroupID, ar)
                            Catch ep As Exception
                                erMsg = erMsg & ep.Message & vbCrLf & ep.StackTrace
                            End Try


                            erMsg = erMsg & step1.ToString & vbCrLf
                            step1 += 1

                            ' Both IDs must be positive to post. Otherwise the row is marked
                            ' Failed, and the unit-account reason takes precedence: a row with
                            ' UnitAccountID 0 and PostingCodeID 0 reports the unit-account
                            ' message. AcceptChanges commits the flag.
                            If t.UnitAccountID > 0 And t.PostingCodeID > 0 Then
                                arInput.Add(t)
                                erMsg = erMsg & step1.ToString & vbCrLf
                                step1 += 1
                            Else
                                erMsg = erMsg & step1.ToString & vbCrLf
                                step1 += 1
                                row("Failed") = True
                                If t.UnitAccountID <= 0 Then
                                    row("FailedReason") = "No matching unit account could be found."
                                ElseIf t.PostingCodeID <= 0 Then
                                    row("FailedReason") = "No matching posting code could be found."
                                End If
                                row.AcceptChanges()
                            End If
                        End If
                    Catch ex As Exception
                        ' Any exception while building a row stops the whole import with False.
                        ' Nothing has been posted at this point; only the batch ID has been taken.
                        erMsg = erMsg & ex.Message & vbCrLf & ex.StackTrace & vbCrLf & ex.ToString
                        Return False
                    End Try
                Next row

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                Dim aruses As New ArrayList
                Dim arused As New ArrayList
                Dim NewTokenID As Integer = 0

                If arInput Is Nothing Then
                    arInput = New ArrayList()
                End If

                ' With no valid transactions nothing is split or posted, but the report still runs
                ' over dtInput and shows each row's Failed state.
                If arInput.Count > 0 Then
                    ' Sorts by PostingCodeID, then CostCenterID, and then expands each input
                    ' transaction into one or more split lines appended to aruses. A split failure
                    ' returns False before anything posts.
                    arInput.Sort(New arTransComparer)

                    For Each ttam As ARTransaction In arInput
                        If Not ParseOutTransactions(ttam, aruses, ar, erMsg) Then Return False
                    Next
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1

                'JHA lockbox importing updated as of 5/28/2015
                If OptionalDescription <> "" Then
                    ' Split lines take their description from the posting code, so a non-empty
                    ' OptionalDescription is applied again to every line before grouping.
                    For Each a As ARTransaction In aruses
                        a.Description = OptionalDescription
                    Next
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                ' The loop below starts a new group whenever any key differs from the previous
                ' entry. Entries with equal keys form one group only if this sort places them next
                ' to each other.
                aruses.Sort(New BulkTransactionSorter)

                Dim armine As ArrayList = Nothing
                Dim theclientid As Integer = 0
                Dim theposcodeid As Integer = 0
                Dim thepc As CaliberData.PostingCode = Nothing
                ' These values act as the previous key for the first transaction, so that
                ' transaction opens a group. armine stays Nothing until then, which skips the
                ' flush before any group exists.
                Dim mydate As New Date(2000, 1, 1)
                Dim mydesc As String = ""
                Dim myARBasis As AlmeVo.Enums.AccountingBasis = 0
                Dim tacctid As Integer = 0
                Dim ccid As Integer = 0

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                For Each t As ARTransaction In aruses
                    ' A change in client, posting code, posting date, transaction account or cost
                    ' center closes the current group. That group posts as one
                    ' RunTheseTransactions call and produces one token; for example, lines for two
                    ' clients with the same code and date become two postings.
                    If theclientid <> t.ClientID Or theposcodeid <> t.PostingCode(ar).ID Or mydate <> t.PostingDate Or
                        t.TAcctID <> tacctid Or t.CostCenterID <> ccid Then
                        If armine IsNot Nothing Then
                            'Call function to Write payments...
                            TransCount += armine.Count
                            ' TransCount has already been increased by the group's size. It counts
                            ' split lines, not input rows, so one row split across two transaction
                            ' accounts adds 2.
                            If armine.Count > 0 Then
                                NewTokenID = 0
                                AddLog($"[{DateTime.Now}]: Running transactions.")
                                If Not RunTheseTransactions(armine, thepc, mydesc, mydate, NewTokenID, ccid, ar, bRunPaymentApplications, erMsg) Then
                                    AddLog($"[{DateTime.Now}]: Transactions (RunTheseTransactions) failed to post.")
                                    AddLog(erMsg)
                                    ' On failure, every token posted so far in this import is
                                    ' rolled back. The failing group has no entry in arused,
                                    ' because a token is added only after its group posts
                                    ' successfully.
                                    RollBack(arused, ar)
                                    Return False
                                Else
                                    AddLog($"[{DateTime.Now}]: RunTheseTransactions completed successfully.")
                                End If

                                If LockboxFileID > 0 Then
                                    AddLog($"[{DateTime.Now}]: Writing lockbox record to DB for LockboxFileID ({LockboxFileID}) and BankBatchID ({BankBatchID})")
                                    ' Lockbox records are written only when a LockboxFileID is
                                    ' given, one record per transaction in the group just posted.
                                    WriteLockboxRecordToDB(armine, LockboxFileID, source, BankBatchID, ar)
                                End If

                                AddLog($"[{DateTime.Now}]: Adding token ({NewTokenID}) to used tokens list.")
                                ' arused collects the token of each successfully posted group; it
                                ' is the list RollBack uses to undo them.
                                arused.Add(NewTokenID)
                            End If
                        End If

                        armine = New ArrayList
                        theclientid = t.ClientID
                        ' The new group's key, posting code, description and cost center are taken
                        ' from its first transaction, so the description passed to posting is that
                        ' of the group's first line.
                        thepc = CType(t.PostingCode(ar), CaliberData.PostingCode)
                        theposcodeid = CType(t.PostingCode(ar).ID, Integer)
                        mydate = t.PostingDate
                        mydesc = t.Description
                        tacctid = t.TAcctID
                        ccid = t.CostCenterID

                        Dim bExists As Boolean = False
                        ' The client's accounting basis is looked up in the instance cache first.
                        ' On a miss it is read through GetARAccountingBasisForClient with an
                        ' integer ClientID parameter and then cached; a failed read returns False.
                        For Each XX As ClientAB In arClientBasis
                            If XX.ClientID = theclientid Then
                                myARBasis = XX.Basis
                                bExists = True
                            End If
                        Next

                        If Not bExists Then
                            sql = "EXEC GetARAccountingBasisForClient " & theclientid
                            Dim ps1(0) As OleDbParameter
                            Dim p1 As New OleDbParameter("@ClientID", theclientid)
                            p1.OleDbType = OleDbType.Integer
                            p1.Direction = ParameterDirection.Input
                            ps1(0) = p1

                            Dim i As Integer = 0
                            If Not ar.ExecuteSPScalarInteger("GetARAccountingBasisForClient", ps1, i, erMsg) Then
                                Return False
                            Else
                                myARBasis = CType(i, AlmeVo.Enums.AccountingBasis)

                                Dim cc As New ClientAB(theclientid, myARBasis)
                                arClientBasis.Add(cc)
                            End If
                        End If


                    End If
                    ' Each transaction gets the basis of the group it joins, which is the basis of
                    ' that group's client.
                    t.ARBasis = myARBasis
                    armine.Add(t)
                    ' Collects each distinct nonzero client that had a line, for the delinquency
                    ' cleanup after posting.
                    If theclientid <> 0 And Not clientsfortheday.Contains(theclientid) Then clientsfortheday.Add(theclientid)
                Next

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                ' The loop flushes only when a key changes, so the last group is still pending
                ' here. It posts the same way, with the same rollback on failure.
                If armine IsNot Nothing Then
                    'Call function to Write payments...
                    TransCount += armine.Count
                    If armine.Count > 0 Then
                        NewTokenID = 0
                        If Not RunTheseTransactions(armine, thepc, mydesc, mydate, NewTokenID, ccid, ar, bRunPaymentApplications, erMsg) Then
                            AddLog($"[{DateTime.Now}]: Transactions (RunTheseTransactions) failed to post.")
                            AddLog(erMsg)
                            RollBack(arused, ar)
                            Return False
                        End If

                        If LockboxFileID > 0 Then
                            WriteLockboxRecordToDB(armine, LockboxFileID, source, BankBatchID, ar)
                        End If
                        arused.Add(NewTokenID)
                    End If
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                'Rerun delinquency for clients where transactions posted to open charges for deliqnent LB records
                For Each clientid As Integer In clientsfortheday
                    Dim s As String = ""
                    RunDelinquencyCleanUp(s, clientid, ar)
                Next

                erMsg = step1.ToString & vbCrLf
                step1 += 1
                ' All groups have posted by this point, so a report failure is only logged and the
                ' import still returns True. NewReportID then keeps its incoming value.
                If Not RunLockBoxReport(dtInput, NewReportID, erMsg, ar) Then
                    AddLog($"[{DateTime.Now}]: Error running lockbox report.")
                    AddLog(erMsg)
                End If

                ' An alert is raised only for the LockboxSources value tested here. It uses the
                ' batch ID as its source and attaches the saved report ID.
                If source = AlmeVo.Enums.LockboxSources.JHA Then
                    Dim a As New Alerts.Alert
                    a.AlertDate = DateTime.Now
                    a.AlertEventType = AlmeVo.Enums.AlertEventTypes.LockboxProcessed
                    a.AlertText = "A lockbox file has been processed."
                    a.SourceID = batchID
                    a.SourceReportID = NewReportID
                    a.SourceType = AlmeVo.Enums.AlertSourceTypes.ReportID
                    AlertEngine(ar.ConnectionString, ar.URL, ar.ConnectionType, "").ProcessAlert(a, False)
                End If

                erMsg = step1.ToString & vbCrLf
                step1 += 1
            Catch ex As Exception
                ' An exception after the setup steps returns False, with its message and stack
                ' trace appended to erMsg.
                erMsg = erMsg & ex.Message & vbCrLf & ex.StackTrace
                Return False
            Finally
            End Try

            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Saves one LockboxRecord per posted transaction under the given lockbox file and source. When
    ''' a bank batch ID is given, it is stored on each record, and the record ID assigned by Save is
    ''' copied back to the transaction's LockboxRecordID.
    ''' </summary>
    Private Sub WriteLockboxRecordToDB(ByVal ars As ArrayList, ByVal LockboxFileID As Integer, ByVal source As AlmeVo.Enums.LockboxSources, ByVal bankbatchid As Integer, ByVal lDT As CaliberData.Data)
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim ermsg As String = ""
            For Each t As ARTransaction In ars
                Dim l As New LockboxRecord(t, LockboxFileID, source)
                If bankbatchid <> 0 Then l.BankBatchID = bankbatchid
                l.Save(lDT, ermsg)

                If bankbatchid <> 0 Then
                    t.LockboxRecordID = l.RecordID
                End If
            Next
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Posts one group as a single TransactionProcess with GL source APCheck and returns its token
    ''' through NewTokenID. On failure, each row in the group is flagged Failed with PostAR's
    ''' message; erMsg is then replaced by a general message plus every PostingException reason. The
    ''' report therefore shows the detailed text, while the caller gets the summary.
    ''' </summary>
    Private Function RunTheseTransactions(ByVal ar As ArrayList, ByVal pc As CaliberData.PostingCode, ByVal desc As String, ByVal pDate As Date, ByRef NewTokenID As Integer, ByVal CostCenterID As Integer, ByRef LocalDT As CaliberData.Data, ByVal bRunPaymentApplications As Boolean, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Try
                Dim tp As New TransactionProcess(ar, 0, pc, desc, pDate, CaliberData.GeneralLedgerEntry.GLSources.APCheck, False, CostCenterID)
                If Not tp.PostAR(LocalDT, NewTokenID, erMsg, False) Then
                    For Each x As ARTransaction In ar
                        ' Each flag is set inside its own Try, so a transaction without a usable
                        ' SourceRow does not stop the other rows from being marked.
                        Try
                            x.SourceRow("Failed") = True
                            x.SourceRow("FailedReason") = erMsg
                        Catch
                        End Try
                    Next

                    erMsg = "An error processing this lockbox file has been encountered, no transactions have been posted." & vbCrLf & _
                        "This error may have occurred due to a network issue, if this error persists contact your " & vbCrLf & _
                            "network administrator for assistance." & vbCrLf & vbCrLf & "Details: "

                    For Each x As PostingException In tp.Exceptions
                        erMsg = erMsg & x.Reason
                    Next

                    Return False
                End If

                ' Auto application of payments
                Dim arAutomation As New ARAutomation(gUsr)
                Dim arTransIDs As New ArrayList
                Dim clientid As Integer = 0
                ' Only posted transactions whose posting code type is Payments are applied.
                ' clientid ends as the client of the last one found, which is the group's single
                ' client because client is part of the grouping key.
                For Each t As ARTransaction In tp.ARTransactions
                    If t.PostingCode(LocalDT).Type = AlmeVo.Enums.PostingCodeTypes.Payments Then
                        arTransIDs.Add(t.ID)
                        clientid = t.ClientID
                    End If
                Next

                ' Applications run only when the caller asks for them and at least one payment
                ' posted. They use the client's last standard closing date and its
                ' run-through-today setting.
                If arTransIDs.Count > 0 And bRunPaymentApplications Then
                    Dim lcbD As Date = SharedObjects.Globals.CCSettings.GetLastClosingDate(clientid, AlmeVo.Enums.ClosingTypes.Standard)
                    Dim pb As System.Windows.Forms.ToolStripProgressBar = Nothing
                    arAutomation.RunAutoApplicationOfPaymentsByPaymentID(clientid, arTransIDs, lcbD, 0, pb, LocalDT, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(clientid), "")
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Undoes each token by calling RollbackARTransactions and then RollbackGLTransactions. A
    ''' failed call shows a message box and the loop continues, so the remaining tokens are still
    ''' attempted.
    ''' </summary>
    Private Sub RollBack(ByVal arUsed As ArrayList, ByRef LocalDT As CaliberData.Data)
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim ermsg As String = ""

            Try
                Dim sql As String = ""
                For Each i As Integer In arUsed
                    sql = "EXEC RollbackARTransactions " & xNullFunctions.iNull(i, 1, True)
                    If Not LocalDT.ExecuteSQL(sql, ermsg, Nothing) Then
                        MsgBox(ermsg, MsgBoxStyle.Exclamation, gBrandName)
                    End If

                    sql = "EXEC RollbackGLTransactions " & xNullFunctions.iNull(i, 1, True)
                    If Not LocalDT.ExecuteSQL(sql, ermsg, Nothing) Then
                        MsgBox(ermsg, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line to the log file, opening and closing the file for each message. Any I/O
    ''' error is swallowed, so logging cannot make an import fail.
    ''' </summary>
    Private Sub AddLog(ByVal msg As String)
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Try
                If mLogpath <> "" And mVerbose Then
                    Dim s As New StreamWriter(mLogpath, True)
                    s.WriteLine(msg)
                    s.Flush()
                    s.Close()
                    s.Dispose()
                End If
            Catch ex2 As Exception
            End Try
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Expands one input transaction into the lines that are posted. It wraps the transaction in a
    ''' UniqueClientPostingCodeObject together with the posting code's client, and adds the amount
    ''' to a TransactionAccount total. It then writes one negated ARTransaction per account with a
    ''' nonzero total.
    ''' </summary>
    Private Function ParseOutTransactions(ByVal Transact As ARTransaction, ByRef arTransactionsToWrite As ArrayList, ByRef LocalDT As CaliberData.Data, ByRef ermsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Try
                If mArUsedTransactionIDs Is Nothing Then mArUsedTransactionIDs = New ArrayList

                Dim sql As String = ""

                Dim myPostingCodeID As Integer = 0
                Dim myCostCenterID As Integer = 0

                'Postingcodeid has unique clientpostingcodeobject. So we aggregate them
                Dim uniquePostingCodeIDs As New ArrayList
                Dim currentPostingCodeObject As UniqueClientPostingCodeObject = Nothing

                ' The keys start at 0 on every call, and the only caller passes transactions with
                ' a positive PostingCodeID. This block therefore runs each time, and each call
                ' builds exactly one aggregate object, which is the only entry in the list.
                If Not (Transact.PostingCodeID = myPostingCodeID) Or Not (myCostCenterID = Transact.CostCenterID) Then
                    'We will get the client ID related to this posting code and if necessary, add a unique client posting code object to this list

                    If Not currentPostingCodeObject Is Nothing Then uniquePostingCodeIDs.Add(currentPostingCodeObject)
                    currentPostingCodeObject = New UniqueClientPostingCodeObject
                    currentPostingCodeObject.PostingCodeID = Transact.PostingCodeID
                    currentPostingCodeObject.RefNumber = Transact.RefNumber
                    myPostingCodeID = currentPostingCodeObject.PostingCodeID
                    myCostCenterID = Transact.CostCenterID

                    'Get the Client ID.
                    sql = "SELECT ClientID FROM PostingCodes WHERE PostingCodeID = " & xNullFunctions.iNull(currentPostingCodeObject.PostingCodeID, 1, True)
                    ' The client that owns the posting code is read with a SELECT; a failed read
                    ' returns False, and the import stops before posting.
                    If Not LocalDT.SelectScalarInteger(sql, currentPostingCodeObject.ClientID, ermsg) Then
                        Return False
                    End If

                    currentPostingCodeObject.UnitAccountID = Transact.UnitAccountID
                    currentPostingCodeObject.BatchID = Transact.BatchID
                    currentPostingCodeObject.PostingDate = Transact.PostingDate
                    currentPostingCodeObject.GLTransactionID = Transact.GLTransactionID
                    currentPostingCodeObject.Description = Transact.Description
                    currentPostingCodeObject.QUAVENOLockboxCheckID = Transact.LockboxRecordID
                    currentPostingCodeObject.QUAVENOLockboxType = Transact.QUAVENOLockboxType
                End If
                ' Amount and the transaction list record what was added to the aggregate. The
                ' posted amounts come from the per-account totals below, not from Amount.
                currentPostingCodeObject.Amount += Transact.Amount
                currentPostingCodeObject.Transactions.Add(Transact)
                If currentPostingCodeObject IsNot Nothing Then uniquePostingCodeIDs.Add(currentPostingCodeObject)
                'Now we can loop through the unique ids and find other posting codes with the same client ID and do a lumped transaction
                Dim uniqueClientIDs As New ArrayList
                Dim lastClientId As Integer = 0

                For Each uCpcObject As UniqueClientPostingCodeObject In uniquePostingCodeIDs
                    If uCpcObject.ClientID <> lastClientId Then
                        lastClientId = uCpcObject.ClientID
                    End If

                    Try
                        If VerboseLogging = True Then AddLog("Posting Code: " & CType(uCpcObject.PostingCodeID, String))
                    Catch ex As Exception
                        'don't log this
                    End Try

                    ' The aggregate's posting code is loaded by ID. The line description and cost
                    ' center need it, so a lookup returning Nothing makes line building throw and
                    ' the method return False.
                    If uCpcObject.PostingCode Is Nothing Then
                        If uCpcObject.Transactions.Count > 0 Then
                            uCpcObject.PostingCode = GetPostingCodeFromID(uCpcObject.PostingCodeID, LocalDT)
                        End If
                    End If

                    For Each trnsct As ARTransaction In uCpcObject.Transactions
                        Dim tAmnt As Decimal = trnsct.Amount
                        ' Only positive amounts accumulate. A 250.00 credit adds 250.00 to its
                        ' account total, while a negative amount is ignored and yields no line.
                        If tAmnt > 0 Then

                            ' Calling the default lookup first ensures the client's default
                            ' account exists in TransactionAccounts. The line's own TAcctID is
                            ' used when nonzero, and 0 falls back to the default. If neither gives
                            ' an account, the addition throws and the method returns False.
                            Dim transAcct As TransactionAccount = uCpcObject.GetDefaultTransactionAccountObject(LocalDT)
                            If transAcct Is Nothing Then
                                AddLog("Transaction Account not found.")
                            End If
                            transAcct = uCpcObject.GetTransactionAccountObject(trnsct.TAcctID)

                            If transAcct Is Nothing Then
                                transAcct = uCpcObject.GetDefaultTransactionAccountObject(LocalDT)
                            End If

                            transAcct.Total += tAmnt
                        End If
                    Next
                Next

                'Writing Split Links - usually add a GLLinkId.
                For Each uCpcObject As UniqueClientPostingCodeObject In uniquePostingCodeIDs
                    Dim mySplitLinkID As Integer = 0
                    Dim LineCount As Boolean = False

                    ' A split link is requested only when more than one account carries a nonzero
                    ' ID. For example, default account 12 plus account 15 sets LineCount, while a
                    ' default of 0 plus 15 does not. The default added earlier counts even when
                    ' its total stays 0, so a single written line can carry a SplitLinkID.
                    If uCpcObject.TransactionAccounts.Count > 1 Then
                        Dim taAccts As New ArrayList
                        For Each tAcct As TransactionAccount In uCpcObject.TransactionAccounts
                            If tAcct.TransAcctID <> 0 Then
                                taAccts.Add(tAcct.TransAcctID)
                            End If
                        Next

                        If taAccts.Count > 1 Then LineCount = True

                        Try
                            If VerboseLogging = True Then
                                Dim s As String = ""
                                For Each tAcct As TransactionAccount In uCpcObject.TransactionAccounts
                                    s = s & CType(tAcct.TransAcctID, String) & "  "
                                Next
                                AddLog(uCpcObject.PostingCode.PostingCode & " " & CType(uCpcObject.PostingCodeID, String) & " TAccts:  " & s)
                            End If
                        Catch ex2 As Exception

                        End Try

                        If LineCount = True Then
                            ' If GetNextSplitLinkID fails, mySplitLinkID keeps 0, the same value
                            ' that unsplit lines carry.
                            LocalDT.ExecuteSPScalarInteger("GetNextSplitLinkID", Nothing, mySplitLinkID, ermsg)
                        End If
                    End If

                    For Each tAcct As TransactionAccount In uCpcObject.TransactionAccounts
                        Dim t As New ARTransaction
                        ' Each line is the negated account total: a 150.00 credit to account 15 is
                        ' written as -150.00. Accounts whose total is 0 are dropped by the check
                        ' below.
                        t.Amount = (tAcct.Total * -1)
                        t.AppliedPayments = tAcct.AppliedPayments
                        t.BatchID = uCpcObject.BatchID
                        t.ClientID = uCpcObject.ClientID
                        t.GLTransactionID = uCpcObject.GLTransactionID
                        t.PaymentType = AlmeVo.Enums.PaymentTypes.Payment
                        t.PostingCode = uCpcObject.PostingCode
                        t.RefNumber = uCpcObject.RefNumber
                        t.PostingCodeID = uCpcObject.PostingCodeID
                        t.PostingDate = uCpcObject.PostingDate
                        ' The description is the posting code's line-item description, or its code
                        ' text when that is empty, which is why the import reapplies
                        ' OptionalDescription afterwards.
                        t.Description = IIf(uCpcObject.PostingCode.LineItemDescription = "", uCpcObject.PostingCode.PostingCode, uCpcObject.PostingCode.LineItemDescription)
                        ' The cost center is recomputed from the posting code with the input
                        ' transaction's GroupID. ExtraData is copied from the input, so each line
                        ' keeps the matching value set while the rows were built.
                        t.CostCenterID = uCpcObject.PostingCode.CostCenterIDByGroup(Transact.GroupID, LocalDT)
                        t.Source = AlmeVo.Enums.TransactionSources.Lockbox
                        t.SplitLinkID = mySplitLinkID
                        t.TAcctID = tAcct.TransAcctID
                        t.UnitAccountID = uCpcObject.UnitAccountID
                        t.LockboxRecordID = uCpcObject.QUAVENOLockboxCheckID
                        t.QUAVENOLockboxType = uCpcObject.QUAVENOLockboxType ' trad or bill 
                        t.ExtraData = Transact.ExtraData
                        If t.Amount <> 0 Then
                            arTransactionsToWrite.Add(t)
                        End If
                    Next
                Next
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Returns a posting code built from the first row that GetPostingCodeFromID returns. It
    ''' returns Nothing when no row comes back or an exception occurs; exceptions are logged through
    ''' AddLog, not rethrown.
    ''' </summary>
    Public Function GetPostingCodeFromID(ByVal postingcodeid As Integer, ByRef LocalDT As CaliberData.Data) As CaliberData.PostingCode
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim ermsg As String = ""
            Dim ds As New DataSet
            Try
                Dim sql As String = "EXEC GetPostingCodeFromID " & xNullFunctions.iNull(postingcodeid, 1, True)
                LocalDT.SelectFill(sql, "PC", ds, ermsg)
                For Each row As DataRow In ds.Tables("PC").Rows
                    Return New CaliberData.PostingCode(row)
                Next
            Catch ex As Exception
                AddLog(ex.Message)
            End Try
            Return Nothing
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Replaces ds with a new DataSet and fills its PC table with the client's apply-payment
    ''' posting codes; any failure returns False with erMsg set.
    ''' </summary>
    Private Function LoadApplyPaymentsPostingCodesPerClient(ByVal ClientID As Integer, ByRef ds As DataSet, ByRef LocalDT As CaliberData.Data, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Try
                ds = New DataSet
                Dim sql As String = ""
                sql = "EXEC LoadApplyPaymentsPostingCodes " & xNullFunctions.iNull(ClientID, 1, True)
                If Not LocalDT.SelectFill(sql, "PC", ds, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Drops any existing OpenCharges table first, so no rows from an earlier load remain in ds. ds
    ''' must already exist, because it is not created here.
    ''' </summary>
    Private Function LoadOpenChargesByUnitAccount(ByVal UnitAccountID As Integer, ByRef ds As DataSet, ByRef LocalDT As CaliberData.Data, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim sql As String = ""
            Try
                If ds.Tables.Contains("OpenCharges") Then ds.Tables.Remove("OpenCharges")
                sql = "EXEC LoadOpenChargesByUnitAccount " & xNullFunctions.iNull(UnitAccountID, 1, True)
                If Not LocalDT.SelectFill(sql, "OpenCharges", ds, erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Returns the unit account's ClientID, or 0 when the read fails. Failures are shown in a
    ''' message box instead of being passed to the caller.
    ''' </summary>
    Private Function GetClientID(ByVal UnitAccountID As Integer, ByRef LocalDT As CaliberData.Data) As Integer
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim clientid As Integer = 0
            Dim sql As String = "", ermsg As String = ""
            Try
                'in the Unit Accounts table, 
                'the client ID field is populated with the highest-level ID (even with tiered clients) 
                'so there is no need to get any parent client IDs, just grab it from the UA table.

                sql = "SELECT ClientID FROM UnitAccounts WHERE UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, 1, True)
                If Not LocalDT.SelectScalarInteger(sql, clientid, ermsg) Then
                    MsgBox(ermsg, MsgBoxStyle.Exclamation, gBrandName)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            Return clientid
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Last report run by RunLockBoxReport, with its HTML cleared after a successful save; Nothing
    ''' until a report has run.
    ''' </summary>
    Public ReadOnly Property Report() As CommonClasses.ReportBase
        Get
            Return mRB
        End Get
    End Property

    ''' <summary>
    ''' Builds a lockbox report over dtInput, runs it, saves it and returns its ID. The connection
    ''' comes from localDT, using its user or a placeholder with RefID 999; when localDT is Nothing
    ''' it comes from the global DT. The title carries the current date and time. mRB is set before
    ''' saving, so it holds the report even when saving fails.
    ''' </summary>
    Public Function RunLockBoxReport(ByVal dtInput As DataTable, ByRef ReportID As Integer, ByRef erMsg As String, ByVal localDT As CaliberData.Data) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim lbr As Reports.LockboxReport
            If Not localDT Is Nothing Then
                Dim u As Usr

                If localDT.GetUsr() Is Nothing Then
                    u = New Usr
                    u.RefID = 999
                Else
                    u = localDT.GetUsr()
                End If

                Dim cp As New CaliberData.ConnectionParameters(localDT.ConnectionString, localDT.URL, localDT.ConnectionType, u)
                lbr = New Reports.LockboxReport(cp, dtInput, "Lockbox Import Result " & Date.Today.ToShortDateString & " " & Date.Now.ToShortTimeString())
            Else

                Dim cp As New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, DT.GetUsr())
                lbr = New Reports.LockboxReport(cp, dtInput, "Lockbox Import Result " & Date.Today.ToShortDateString & " " & Date.Now.ToShortTimeString())
            End If
            If Not lbr.RunReport(erMsg) Then
                Return False
            Else
                mRB = lbr
                If Not mRB.SaveReport(erMsg) Then
                    Return False
                Else
                    mRB.ReportHTML = ""
                    ReportID = mRB.ReportID
                    Return True
                End If
            End If
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Delegates the batched application with the same arguments. Any exception that reaches this
    ''' level is appended to erMsg and reported as False.
    ''' </summary>
    Public Function RunAutoApplicationOfPaymentsBatched(ByVal ClientID As Integer, ByVal ClientLastClosingDate As Date, ByRef ClientApplicationCount As Integer, ByVal apSort As AlmeVo.Enums.AppliedPaymentSorting, ByVal External As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal bRunToToday As Boolean, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Try

                Dim LocalDT As New CaliberData.Data(cnString, wsURLStr, cnType)

                Return OriginalRunAutoApplicationOfPaymentsBatched(ClientID, ClientLastClosingDate, ClientApplicationCount, apSort, External, cnString, wsURLStr, cnType, bRunToToday, erMsg)

            Catch ex As Exception
                erMsg = erMsg & ex.Message & vbCrLf & ex.StackTrace
                Return False
            Finally
            End Try
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Applies every open payment of a client to its open debits and posts the applications in
    ''' batches. It then runs delinquency, rental-owner and over-application cleanup. Payments and
    ''' debits are loaded into memory once, and their Amount columns are reduced as applications are
    ''' made, so a debit consumed by one payment is not offered to the next.
    ''' </summary>
    Public Function OriginalRunAutoApplicationOfPaymentsBatched(ByVal ClientID As Integer, ByVal ClientLastClosingDate As Date, ByRef ClientApplicationCount As Integer, ByVal apSort As AlmeVo.Enums.AppliedPaymentSorting, ByVal External As Boolean, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal bRunToToday As Boolean, ByRef eMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim LocalDT As CaliberData.Data = Nothing

            Dim arAppliedPaymentProcesses As New ArrayList


            'START LOG
            Try
                If VerboseLogging = True Then AddLog(String.Format("[{0}]: Starting AutoApplicationOfPayments (Batched) for the client with ID {1}", DateTime.Now, ClientID))

                LocalDT = New CaliberData.Data(cnString, wsURLStr, cnType)
                Dim sql As String = ""

                ' Holds today at 23:59:59; it is the cutoff for payments and debits when
                ' bRunToToday is set.
                Dim lastclosingdate As Date = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 23, 59, 59)
                Dim dsTransactions As New DataSet
                ' The client's ARBasis. The starting value -1 is replaced by the read, and the
                ' basis decides which debit GL account is used below.
                Dim abBasis As AlmeVo.Enums.AccountingBasis = -1

                sql = "SELECT ARBasis FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                If Not LocalDT.SelectScalarInteger(sql, abBasis, eMsg) Then
                    eMsg = eMsg & ": " & sql
                    Return False
                End If

                'call an sp to load all payments 
                sql = "EXEC [LoadUnitAccountPaymentsByClient] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not LocalDT.SelectFill(sql, "Payments", dsTransactions, eMsg) Then
                    eMsg = eMsg & ": " & sql
                    Return False
                End If


                'call an sp to load all available debits for these payments
                sql = "EXEC [LoadUnitAccountAutoApplyDebitsByClient] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not LocalDT.SelectFill(sql, "Debits", dsTransactions, eMsg) Then
                    eMsg = eMsg & ": " & sql
                    Return False
                End If


                Dim pendingApplicationCount As Integer = 0
                ' Takes nonzero payments in PostingDate order, limited to those on or before the
                ' cutoff when bRunToToday is set. The filter compares against the cutoff converted
                ' to a string.
                Dim pays1() As DataRow = dsTransactions.Tables("Payments").Select("Amount <> 0" & IIf(bRunToToday, " AND PostingDate <= '" & CType(lastclosingdate, String) & "'", ""), "PostingDate")
                For Each dr As DataRow In pays1
                    Try
                        ' Called once per payment; any exception it throws is ignored.
                        EventFactory.Factory.RaiseStepPBValue()
                    Catch ex As Exception

                    End Try

                    ' Math.Abs makes the remaining balance positive whatever sign is stored, so
                    ' -500.00 gives a balance of 500.00.
                    Dim PaymentBalance As Decimal = Math.Abs(xNullFunctions.decNull(dr("Amount")))
                    If PaymentBalance > 0 Then
                        ' Candidate debits share the payment's unit account and transaction
                        ' account, still have a positive amount and respect the same cutoff.
                        ' apSort decides whether Precedence or PostingDate orders them first.
                        Dim drDebits() As DataRow = dsTransactions.Tables("Debits").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND Amount > 0 AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID"), 1, True) & IIf(bRunToToday, " AND PostingDate <= '" & CType(lastclosingdate, String) & "'", ""), IIf(apSort = AlmeVo.Enums.AppliedPaymentSorting.PrecedencePlusDate, "Precedence,PostingDate", "PostingDate,Precedence"))
                        'GET EACH PAYMENT AND MATCH IT TO EVERY AVAILABLE DEBIT UNTIL THERE IS NO TRANSACTION AVAILABLE
                        For Each drDebit As DataRow In drDebits
                            ' When payment rows carry ARBasis, each is compared with the basis in
                            ' use. A difference is logged as an error, and the row's basis then
                            ' replaces it for this and later applications.
                            If dr.Table.Columns.Contains("ARBasis") Then
                                If abBasis <> xNullFunctions.iNull(dr("ARBasis"), 0, True) Then
                                    Try
                                        LocalDT.InsertError(StaticObjects.Classes.Enums.ErrorLogTypes.ARBasisMismatchOnApplication, "AR Basis Mismatch, ClientID: " & ClientID.ToString, "")
                                    Catch ex As Exception

                                    End Try
                                End If
                                abBasis = xNullFunctions.iNull(dr("ARBasis"), 0, True)
                            End If

                            Dim ChargeBalance As Decimal = xNullFunctions.decNull(drDebit("Amount"))

                            Dim appliedAmount As Decimal = 0

                            ' Applies the smaller of the charge and the remaining payment. With a
                            ' 500.00 payment and debits of 300.00 and 400.00, the first debit gets
                            ' 300.00 and the second 200.00, leaving 200.00 on it for later
                            ' payments. Once the payment reaches 0, further debits get 0, which
                            ' the positive-amount check below discards.
                            If ChargeBalance <= PaymentBalance Then
                                appliedAmount = ChargeBalance
                            Else
                                appliedAmount = PaymentBalance
                            End If

                            PaymentBalance -= appliedAmount
                            ' Writing the reduced amounts back to the DataRows keeps later
                            ' payments from applying the same balance again. The selected array
                            ' itself is not re-filtered inside this payment's loop.
                            dr("Amount") = PaymentBalance
                            drDebit("Amount") = ChargeBalance - appliedAmount

                            Dim ap As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.AutoEntry)
                            ap.Amount = appliedAmount
                            ap.ARTransChargeID = xNullFunctions.iNull(drDebit("ArTransactionID"), 0, True)
                            ap.ARTransPaymentID = xNullFunctions.iNull(dr("ArTransactionID"), 0, True)
                            ap.GLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"), 0, True)

                            ' The payment supplies the credit GL account. The debit account is the
                            ' charge's ChargeDebitGLAccountID, falling back to DebitGLAccountID;
                            ' on cash basis it is replaced by ChargeCreditGLAccountID, falling
                            ' back to CreditGLAccountID.
                            Dim creditAcct As Integer = xNullFunctions.iNull(dr("PaymentCreditGLAccountID"), 0, True)
                            Dim DebitAcct As Integer = xNullFunctions.iNull(drDebit("ChargeDebitGLAccountID"), 0, True)
                            If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(drDebit("DebitGLAccountID"), 0, True)
                            If abBasis = AlmeVo.Enums.AccountingBasis.Cash Then
                                DebitAcct = xNullFunctions.iNull(drDebit("ChargeCreditGLAccountID"), 0, True)
                                If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(drDebit("CreditGLAccountID"), 0, True)
                            End If

                            ' The application date is the latest of the charge date, the payment
                            ' date, any LastApplicationReversal dates present, and midnight of the
                            ' day after the client's last closing date. DateSorter sorts
                            ' ascending, so the last entry is the latest, and its time is then
                            ' dropped. No application is dated on or before the last closing day.
                            Dim vLastAppReversal As New ArrayList
                            vLastAppReversal.Add(xNullFunctions.dNull(drDebit("PostingDate"), 0, True))
                            vLastAppReversal.Add(xNullFunctions.dNull(dr("PostingDate"), 0, True))
                            If drDebit.Table.Columns.Contains("LastApplicationReversal") Then
                                vLastAppReversal.Add(xNullFunctions.dNull(drDebit("LastApplicationReversal"), 0, True))
                            End If
                            If dr.Table.Columns.Contains("LastApplicationReversal") Then
                                vLastAppReversal.Add(xNullFunctions.dNull(dr("LastApplicationReversal"), 0, True))
                            End If
                            Dim lastclosingdateplusone As Date = ClientLastClosingDate.AddDays(1)
                            lastclosingdateplusone = New Date(lastclosingdateplusone.Year, lastclosingdateplusone.Month, lastclosingdateplusone.Day, 0, 0, 0)
                            vLastAppReversal.Add(lastclosingdateplusone)

                            vLastAppReversal.Sort(New DateSorter)
                            Dim thedate As Date = vLastAppReversal.Item(vLastAppReversal.Count - 1)
                            thedate = New Date(thedate.Year, thedate.Month, thedate.Day, 0, 0, 0)


                            ' Applications with a missing GL account or a zero amount are dropped.
                            ' The rest join the AppliedPaymentProcess with the same accounts, cost
                            ' centers and date, so one process posts many applications together.
                            If creditAcct > 0 And DebitAcct > 0 And appliedAmount > 0 Then
                                Dim p As AppliedPaymentProcess = GetAppliedPaymentProcess(arAppliedPaymentProcesses, creditAcct, DebitAcct, xNullFunctions.iNull(dr("CostCenterID"), 0, True), xNullFunctions.iNull(drDebit("CostCenterID"), 0, True), thedate, ClientID, LocalDT)
                                p.AddAppliedPayment(ap)
                                ClientApplicationCount += 1
                                pendingApplicationCount += 1
                            End If
                        Next drDebit
                    End If
                    ' Pending applications are posted once 2500 or more have built up, and the
                    ' process list then restarts. The check runs after each whole payment, so a
                    ' batch can exceed the limit: 2495 pending plus a payment with 10 applications
                    ' posts 2505.
                    If pendingApplicationCount >= 2500 Then
                        pendingApplicationCount = 0
                        For Each p As AppliedPaymentProcess In arAppliedPaymentProcesses
                            If Not p.Post(LocalDT, eMsg) Then
                                Return False
                            End If
                        Next
                        arAppliedPaymentProcesses = New ArrayList
                    End If
                Next dr

                ' Posts what remains after the last payment. A failure in any process returns
                ' False, and batches posted earlier stay posted.
                For Each p As AppliedPaymentProcess In arAppliedPaymentProcesses
                    If Not p.Post(LocalDT, eMsg) Then
                        Return False
                    End If
                Next

                'Run Delinquency Cleaup after Auto Application
                RunDelinquencyCleanUp(eMsg, ClientID, LocalDT)

                'Run AR transaction cleanup
                If Not BuildRentalOwnerARTransactions(LocalDT, 0, ClientID, eMsg) Then Return False

                'Run Application cleanup
                RunApplicationCleanup(ClientID, LocalDT, eMsg)

                If VerboseLogging = True Then AddLog(String.Format("[{0}]: The AutoApplicationOfPayments (Batched) process for the client with ID {1} finished succesfully", DateTime.Now, ClientID))
            Catch ex As Exception
                eMsg = eMsg & ex.Message & vbCrLf & ex.StackTrace
                Return False
            Finally
            End Try
            Return True
        Catch

            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try

    End Function

    ''' <summary>
    ''' Finds the process matching all five keys (both GL accounts, both cost centers and the
    ''' posting date), or creates and appends a new one with GL source APCheck. ClientID is used
    ''' only when creating a process, not in the match.
    ''' </summary>
    Private Function GetAppliedPaymentProcess(ByRef arAppliedPaymentProcesses As ArrayList, ByVal DebitGLAccountID As Integer, ByVal CreditGLAccountID As Integer, ByVal DebitCCID As Integer, ByVal CreditCCID As Integer, ByVal PostingDate As Date, ByVal ClientID As Integer, ByVal localDT As CaliberData.Data) As AppliedPaymentProcess
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim AppliedPaymentProcessFound As Boolean = False
            Dim ReturnApplyProcess As AppliedPaymentProcess = Nothing
            For Each a As AppliedPaymentProcess In arAppliedPaymentProcesses
                If a.DebitGLAccountID = DebitGLAccountID And a.CreditGLAccountID = CreditGLAccountID And a.DebitCostCenterID1 = DebitCCID And a.CreditCostCenterID1 = CreditCCID And a.PostingDate = PostingDate Then
                    ReturnApplyProcess = a
                    AppliedPaymentProcessFound = True
                    Exit For
                End If
            Next
            If Not AppliedPaymentProcessFound Then
                'Create a new AppliedPaymentProcess
                ReturnApplyProcess = New AppliedPaymentProcess(ClientID, DebitGLAccountID, CreditGLAccountID, DebitCCID, CreditCCID, PostingDate, CaliberData.GeneralLedgerEntry.GLSources.APCheck, localDT)
                arAppliedPaymentProcesses.Add(ReturnApplyProcess)
            End If
            Return ReturnApplyProcess
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Runs the over-application repair for a client, passing a negative number built from today's
    ''' date. Only an exception changes ermsg.
    ''' </summary>
    Public Sub RunApplicationCleanup(ByVal clientid As Integer, ByVal localdt As CaliberData.Data, ByRef ermsg As String)
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim newnum As Integer = 0
            Dim sql As String = ""

            Try
                ' Joins the year with the month and day strings from Ensure2DigitsString and
                ' parses the joined text as an Integer; the next step negates it.
                newnum = CType(Date.Today.Year.ToString & xNullFunctions.Ensure2DigitsString(Date.Today.Month.ToString) & xNullFunctions.Ensure2DigitsString(Date.Today.Day.ToString), Integer)


                newnum = newnum * -1
                sql = "EXEC [DIAG_FixOverApplicationsByClient] " & xNullFunctions.iNull(clientid, 1, True) & "," & xNullFunctions.iNull(newnum, 1, True)
                localdt.ExecuteSQL(sql, "", Nothing)

                If VerboseLogging = True Then AddLog(String.Format("[{0}]: The ApplicationCleanUp process for the client with ID {1} finished succesfully", DateTime.Now, clientid))
            Catch ex As Exception
                ermsg = ermsg & ex.Message
            End Try
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Closes every auto-close delinquency process of the client whose DelinquentAmount is 0. An
    ''' action entry dated today is saved first, then CloseDelinquency runs with the delinquency ID
    ''' and the global user's RefID. The first failure returns False, and processes already closed
    ''' stay closed.
    ''' </summary>
    Private Function RunDelinquencyCleanUp(ByRef erMsg As String, ByVal ClientID As Integer, ByVal LocalDT As CaliberData.Data) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Try
                'Delinquency process having a balance of 0.00 dollars

                Dim sql As String = ""
                sql = "EXEC [LoadDelinquencyProcessesToCloseByClient] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not LocalDT.SelectFill(sql, "OpenDelinquencyProcesses", ds, erMsg) Then Return False

                For Each dr As DataRow In ds.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                    If xNullFunctions.bNull(dr("AutoClose")) Then
                        Dim mDA As New DelinquencyAction(CInt(xNullFunctions.iNull(dr("DelinquencyID"))), 0)
                        mDA.Action = "Auto close delinquency process. Balance of $0.00"
                        mDA.ActionDate = Date.Today

                        If Not mDA.Save(erMsg, LocalDT) Then Return False
                        Dim obDelinq() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, mDA.DelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0), _
                            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)}
                        If Not LocalDT.ExecuteSP("CloseDelinquency", obDelinq, erMsg) Then Return False
                    End If
                Next
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Applies only the listed payment transactions of a client. Payments are loaded one ID at a
    ''' time, and each unit account's debits are loaded when first needed into one shared Debits
    ''' table, so debits reduced by one payment stay reduced for the next. The accounting basis and
    ''' sort order come from the client's settings, not from arguments.
    ''' </summary>
    Public Function RunAutoApplicationOfPaymentsByPaymentID( _
        ByVal ClientID As Integer, _
        ByVal ARPaymentTransactionIDs As ArrayList, _
        ByVal ClientLastClosingDate As Date, _
        ByRef ClientApplicationCount As Integer, _
        ByRef pb As System.Windows.Forms.ToolStripProgressBar, _
                ByRef LocalDT As CaliberData.Data, _
        ByVal bRunToToday As Boolean, _
        ByRef erMsg As String) As Boolean

        Dim mPerfStopWatch = Stopwatch.StartNew()

        Try


            Dim arAppliedPaymentProcesses As New ArrayList
            'START LOG
            Try
                If VerboseLogging = True Then AddLog(String.Format("[{0}]: Starting AutoApplicationOfPayments (ByPayment) for the client with ID {1}", DateTime.Now, ClientID))

                Dim sql As String = ""

                'AUG012013 - Added ClientID to this SP to fix cross oa app issue.
                Dim dsRecords As New DataSet
                ' LastClosingDate here is today at 23:59:59 and serves only as the run-to-today
                ' cutoff; ClientLastClosingDate sets the earliest application date.
                Dim ab As AlmeVo.Enums.AccountingBasis = SharedObjects.Globals.GetClientARBasis(ClientID)
                Dim apST As AlmeVo.Enums.AppliedPaymentSorting = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(ClientID)
                Dim LastClosingDate As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 23, 59, 59)


                ' Each ID is loaded into the same Payments table; the first load error returns
                ' False.
                For Each armember As Integer In ARPaymentTransactionIDs
                    sql = "EXEC [LoadUnitAccountPaymentsByClientByARTID] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(armember, 1, True)
                    If Not LocalDT.SelectFill(sql, "Payments", dsRecords, erMsg) Then Return False
                Next

                Dim myUnitAccountID As Integer = 0
                Dim myUnitAccountID_CHECK As Integer = 0

                ' With bRunToToday off the filter is empty, so every loaded payment is taken, in
                ' table order because no sort is given.
                Dim pays1() As DataRow = dsRecords.Tables("Payments").Select(IIf(bRunToToday, "PostingDate <= '" & CType(LastClosingDate, String) & "'", ""))
                For Each dr As DataRow In pays1
                    myUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"), 0, True)
                    'Update progress as applstion of payments is an expensive process
                    If Not pb Is Nothing Then
                        ' The progress bar advances one step per payment and wraps back to its
                        ' minimum once it reaches the maximum, so it shows activity rather than a
                        ' percentage.
                        If pb.Value < pb.Maximum Then
                            pb.Value += 1
                        Else
                            pb.Value = pb.Minimum
                        End If
                    End If

                    ' Rows whose ARTransactionID is not in the requested list are not applied,
                    ' even if a load returned them.
                    If ARPaymentTransactionIDs.Contains(xNullFunctions.iNull(dr("ARTransactionID"), 0, True)) Then
                        ' Debits load when the unit account differs from the previous payment row
                        ' and none of its debits are in the Debits table yet. An account whose
                        ' payments are not adjacent is therefore not loaded twice.
                        If myUnitAccountID <> myUnitAccountID_CHECK Then
                            Dim LoadCHARGES As Boolean = True

                            If dsRecords.Tables.Contains("Debits") Then
                                If dsRecords.Tables("Debits").Select("UnitAccountID = " & xNullFunctions.iNull(myUnitAccountID, 1, True)).Length <> 0 Then
                                    LoadCHARGES = False
                                End If
                            End If
                            If LoadCHARGES Then
                                sql = "EXEC [LoadUnitAccountAutoApplyDebitsByUnitAccount] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(myUnitAccountID, 1, True)
                                If Not LocalDT.SelectFill(sql, "Debits", dsRecords, erMsg) Then Return False
                            End If
                            myUnitAccountID_CHECK = myUnitAccountID
                        End If
                        Dim PaymentBalance As Decimal = Math.Abs(xNullFunctions.decNull(dr("Amount")))
                        If PaymentBalance > 0 Then
                            Dim drDebits() As DataRow = dsRecords.Tables("Debits").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND Amount > 0 AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID"), 1, True) & IIf(bRunToToday, " AND PostingDate <= '" & CType(LastClosingDate, String) & "'", ""), IIf(apST = AlmeVo.Enums.AppliedPaymentSorting.PrecedencePlusDate, "Precedence,PostingDate", "PostingDate,Precedence"))
                            'GET EACH PAYMENT AND MATCH IT TO EVERY AVAILABLE DEBIT UNTIL THERE IS NO TRANSACTION AVAILABLE
                            For Each drDebit As DataRow In drDebits
                                Dim ChargeBalance As Decimal = xNullFunctions.decNull(drDebit("Amount"))

                                Dim appliedAmount As Decimal = 0

                                If ChargeBalance <= PaymentBalance Then
                                    appliedAmount = ChargeBalance
                                Else
                                    appliedAmount = PaymentBalance
                                End If

                                PaymentBalance -= appliedAmount
                                dr("Amount") = PaymentBalance
                                drDebit("Amount") = ChargeBalance - appliedAmount

                                Dim ap As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.AutoEntry)
                                ap.Amount = appliedAmount
                                ap.ARTransChargeID = xNullFunctions.iNull(drDebit("ArTransactionID"), 0, True)
                                ap.ARTransPaymentID = xNullFunctions.iNull(dr("ArTransactionID"), 0, True)
                                ap.GLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"), 0, True)

                                Dim creditAcct As Integer = xNullFunctions.iNull(dr("PaymentCreditGLAccountID"), 0, True)
                                Dim DebitAcct As Integer = xNullFunctions.iNull(drDebit("ChargeDebitGLAccountID"), 0, True)
                                If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(drDebit("DebitGLAccountID"), 0, True)
                                If ab = AlmeVo.Enums.AccountingBasis.Cash Then
                                    DebitAcct = xNullFunctions.iNull(drDebit("ChargeCreditGLAccountID"), 0, True)
                                    If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(drDebit("CreditGLAccountID"), 0, True)
                                End If

                                Dim vLastAppReversal As New ArrayList
                                vLastAppReversal.Add(xNullFunctions.dNull(drDebit("PostingDate"), 0, True))
                                vLastAppReversal.Add(xNullFunctions.dNull(dr("PostingDate"), 0, True))
                                ' Uses the same date rule as the batched method, except that the
                                ' LastApplicationReversal columns must exist on both rows and the
                                ' chosen date keeps its time part.
                                Dim lastclosingdateplusone As Date = ClientLastClosingDate.AddDays(1)
                                lastclosingdateplusone = New Date(lastclosingdateplusone.Year, lastclosingdateplusone.Month, lastclosingdateplusone.Day, 0, 0, 0)
                                vLastAppReversal.Add(lastclosingdateplusone)

                                'SEPT012013
                                If Not IsDBNull(dr("LastApplicationReversal")) Then
                                    vLastAppReversal.Add(xNullFunctions.dNull(dr("LastApplicationReversal"), 0, True))
                                End If
                                If Not IsDBNull(drDebit("LastApplicationReversal")) Then
                                    vLastAppReversal.Add(xNullFunctions.dNull(drDebit("LastApplicationReversal"), 0, True))
                                End If
                                'SEPT012013

                                vLastAppReversal.Sort(New DateSorter)
                                Dim thedate As Date = vLastAppReversal.Item(vLastAppReversal.Count - 1)

                                If creditAcct > 0 And DebitAcct > 0 And appliedAmount > 0 Then
                                    Dim p As AppliedPaymentProcess = GetAppliedPaymentProcess(arAppliedPaymentProcesses, creditAcct, DebitAcct, xNullFunctions.iNull(dr("CostCenterID"), 0, True), xNullFunctions.iNull(drDebit("CostCenterID"), 0, True), thedate, ClientID, LocalDT)

                                    p.AddAppliedPayment(ap)
                                    ClientApplicationCount += 1
                                End If
                            Next drDebit
                        End If
                    End If
                    ' After each payment row, the unit account's zero-balance auto-close
                    ' delinquency processes are closed, with statement dates set to today. This
                    ' runs per row, so an account with several payments is checked several times.
                    If myUnitAccountID > 0 Then
                        Dim dsd As New DataSet
                        sql = "EXEC [LoadDelinquencyOpenProcessesByUnitAccount] " & xNullFunctions.iNull(myUnitAccountID, 1, True) & "," & xNullFunctions.iNull(ClientID, 1, True)
                        If Not LocalDT.SelectFill(sql, "OpenDelinquencyProcesses", dsd, erMsg) Then Return False

                        For Each drOpen As DataRow In dsd.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                            If xNullFunctions.bNull(drOpen("AutoClose")) Then
                                Dim mDA As New DelinquencyAction(CInt(xNullFunctions.iNull(drOpen("DelinquencyID"))), 0)
                                mDA.Action = "Auto close delinquency process. Balance of $0.00"
                                mDA.ActionDate = Date.Today

                                mDA.StatementBeginDate = Date.Today
                                mDA.StatementDueDate = Date.Today
                                mDA.StatementRunDate = Date.Today

                                If Not mDA.Save(erMsg, LocalDT) Then Return False

                                Dim obDelinq() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, mDA.DelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0), _
                                    BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)}

                                If Not LocalDT.ExecuteSP("CloseDelinquency", obDelinq, erMsg) Then Return False
                            End If
                        Next

                    End If
                Next dr

                ' Applications post in one pass after every payment has been processed;
                ' rental-owner transactions are then built for the client.
                For Each p As AppliedPaymentProcess In arAppliedPaymentProcesses
                    If Not p.Post(LocalDT, erMsg) Then Return False
                Next

                'Run AR transaction cleanup
                If Not BuildRentalOwnerARTransactions(LocalDT, 0, ClientID, erMsg) Then Return False

                If VerboseLogging = True Then AddLog(String.Format("[{0}]: The AutoApplicationOfPayments (ByPayment) process for the client with ID {1} finished succesfully", DateTime.Now, ClientID))
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function
    ''' <summary>
    ''' Applies all payments of one unit account to its debits, then closes the account's
    ''' zero-balance auto-close delinquency processes. Finally it builds rental-owner transactions
    ''' for that unit account alone. Payments are taken in table order, cut off at today when
    ''' bRunToToday is set.
    ''' </summary>
    Public Function RunAutoApplicationOfPaymentByUnitAccounts(ByVal UnitAccountID As Integer, ByVal ClientID As Integer, ByVal ClientLastClosingDate As Date, ByRef ClientApplicationCount As Integer, ByRef pb As System.Windows.Forms.ToolStripProgressBar, ByRef LocalDT As CaliberData.Data, ByVal bRunToToday As Boolean, ByRef erMsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            Dim arAppliedPaymentProcesses As New ArrayList
            'START LOG
            Try
                If VerboseLogging = True Then AddLog(String.Format("[{0}]: Starting AutoApplicationOfPayments (ByUnitAccounts) for the client with ID {1} and Unit Account ID {2}", DateTime.Now, ClientID, UnitAccountID))
                Dim sql As String = ""
                Dim dsTransactions As New DataSet

                Dim ab As AlmeVo.Enums.AccountingBasis = SharedObjects.Globals.GetClientARBasis(ClientID)
                Dim apST As AlmeVo.Enums.AppliedPaymentSorting = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(ClientID)
                Dim LastClosingDate As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 23, 59, 59)

                'call an sp to load all payments 
                sql = "EXEC [LoadUnitAccountPayments] " & xNullFunctions.iNull(UnitAccountID, 1, True)
                If Not LocalDT.SelectFill(sql, "Payments", dsTransactions, erMsg) Then Return False

                'call an sp to load all available debits for these payments
                sql = "EXEC [LoadUnitAccountAutoApplyDebits] " & xNullFunctions.iNull(UnitAccountID, 1, True)
                If Not LocalDT.SelectFill(sql, "Debits", dsTransactions, erMsg) Then Return False

                Dim pays() As DataRow = dsTransactions.Tables("Payments").Select(IIf(bRunToToday, "PostingDate <= '" & CType(LastClosingDate, String) & "'", ""))
                For Each dr As DataRow In pays
                    'Update progress as app of payments is an expensive process
                    If Not pb Is Nothing Then
                        If pb.Value < pb.Maximum Then
                            pb.Value += 1
                        Else : pb.Value = pb.Minimum
                        End If
                    End If

                    Dim PaymentBalance As Decimal = Math.Abs(xNullFunctions.decNull(dr("Amount")))
                    If PaymentBalance > 0 Then
                        Dim drDebits() As DataRow = dsTransactions.Tables("Debits").Select("UnitAccountID = " & xNullFunctions.iNull(dr("UnitAccountID"), 1, True) & " AND Amount > 0 AND TAcctID = " & xNullFunctions.iNull(dr("TAcctID"), 1, True) & IIf(bRunToToday, " AND PostingDate <= '" & CType(LastClosingDate, String) & "'", ""), IIf(apST = AlmeVo.Enums.AppliedPaymentSorting.PrecedencePlusDate, "Precedence,PostingDate", "PostingDate,Precedence"))
                        'GET EACH PAYMENT AND MATCH IT TO EVERY AVAILABLE DEBIT UNTIL THERE IS NO TRANSACTION AVAILABLE
                        For Each dr2 As DataRow In drDebits
                            Dim ChargeBalance As Decimal = xNullFunctions.decNull(dr2("Amount"))

                            Dim appliedAmount As Decimal = 0

                            If ChargeBalance <= PaymentBalance Then
                                appliedAmount = ChargeBalance
                            Else
                                appliedAmount = PaymentBalance
                            End If

                            PaymentBalance -= appliedAmount
                            dr("Amount") = PaymentBalance
                            dr2("Amount") = ChargeBalance - appliedAmount

                            Dim ap As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.AutoEntry)
                            ap.Amount = appliedAmount
                            ap.ARTransChargeID = xNullFunctions.iNull(dr2("ArTransactionID"), 0, True)
                            ap.ARTransPaymentID = xNullFunctions.iNull(dr("ArTransactionID"), 0, True)
                            ap.GLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"), 0, True)

                            Dim creditAcct As Integer = xNullFunctions.iNull(dr("PaymentCreditGLAccountID"), 0, True)
                            Dim DebitAcct As Integer = xNullFunctions.iNull(dr2("ChargeDebitGLAccountID"), 0, True)
                            If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(dr2("DebitGLAccountID"), 0, True)
                            If ab = AlmeVo.Enums.AccountingBasis.Cash Then
                                DebitAcct = xNullFunctions.iNull(dr2("ChargeCreditGLAccountID"), 0, True)
                                If DebitAcct = 0 Then DebitAcct = xNullFunctions.iNull(dr2("CreditGLAccountID"), 0, True)
                            End If

                            Dim vLastAppReversal As New ArrayList
                            vLastAppReversal.Add(xNullFunctions.dNull(dr2("PostingDate"), 0, True))
                            vLastAppReversal.Add(xNullFunctions.dNull(dr("PostingDate"), 0, True))
                            Dim lastclosingdateplusone As Date = ClientLastClosingDate.AddDays(1)
                            lastclosingdateplusone = New Date(lastclosingdateplusone.Year, lastclosingdateplusone.Month, lastclosingdateplusone.Day, 0, 0, 0)
                            vLastAppReversal.Add(lastclosingdateplusone)

                            ' LastApplicationReversal is optional here: a missing column or
                            ' unreadable value is skipped by the empty catch instead of stopping
                            ' the application.
                            Try
                                vLastAppReversal.Add(xNullFunctions.dNull(dr2("LastApplicationReversal"), 0, True))
                            Catch ex As Exception
                            End Try

                            Try
                                vLastAppReversal.Add(xNullFunctions.dNull(dr("LastApplicationReversal"), 0, True))
                            Catch ex As Exception
                            End Try

                            vLastAppReversal.Sort(New DateSorter)
                            Dim thedate As Date = vLastAppReversal.Item(vLastAppReversal.Count - 1)
                            ' As in the batched method, the chosen date is cut to midnight before
                            ' grouping, so applications dated on the same day with the same keys
                            ' share a process.
                            thedate = New Date(thedate.Year, thedate.Month, thedate.Day, 0, 0, 0)


                            If creditAcct > 0 And DebitAcct > 0 And appliedAmount > 0 Then
                                Dim p As AppliedPaymentProcess = GetAppliedPaymentProcess(arAppliedPaymentProcesses, creditAcct, DebitAcct, xNullFunctions.iNull(dr("CostCenterID"), 0, True), xNullFunctions.iNull(dr2("CostCenterID"), 0, True), thedate, ClientID, LocalDT)

                                p.AddAppliedPayment(ap)
                                ClientApplicationCount += 1
                            End If
                        Next dr2
                    End If
                Next dr

                For Each p As AppliedPaymentProcess In arAppliedPaymentProcesses
                    If Not p.Post(LocalDT, erMsg) Then Return False
                Next

                Dim dsd As New DataSet
                ' Delinquency closing runs once here, after all applications are posted, rather
                ' than after each payment as in the by-payment method.
                sql = "EXEC [LoadDelinquencyOpenProcesses] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(UnitAccountID, 1, True)
                If Not LocalDT.SelectFill(sql, "OpenDelinquencyProcesses", dsd, erMsg) Then Return False

                For Each dr As DataRow In dsd.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                    If xNullFunctions.bNull(dr("AutoClose")) Then
                        Dim mDA As New DelinquencyAction(CInt(xNullFunctions.iNull(dr("DelinquencyID"))), 0)
                        mDA.Action = "Auto close delinquency process. Balance of $0.00"
                        mDA.ActionDate = Date.Today

                        If Not mDA.Save(erMsg, LocalDT) Then Return False

                        Dim obDelinq() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, mDA.DelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0), _
                            BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)}
                        If Not LocalDT.ExecuteSP("CloseDelinquency", obDelinq, erMsg) Then Return False

                    End If
                Next

                'Run AR transaction cleanup
                If Not BuildRentalOwnerARTransactions(LocalDT, UnitAccountID, 0, erMsg) Then Return False

                If VerboseLogging = True Then AddLog(String.Format("[{0}]: The AutoApplicationOfPayments (ByUnitAccounts) process for the client with ID {1} and Unit Account ID {2} finished succesfully", DateTime.Now, ClientID, UnitAccountID))
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Creates rental-owner rents transactions from the rows GetDataForRentalOwnerTransactions
    ''' returns for the given unit account and client. It returns True at once when rental use is
    ''' off, read from the global management-company object or, when that global is Nothing, from
    ''' MgmtCoSettings.
    ''' </summary>
    Public Function BuildRentalOwnerARTransactions(ByVal localDT As CaliberData.Data, ByVal unitaccountID As Integer, ByVal clientid As Integer, ByRef ermsg As String) As Boolean
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            If gMgmtCo Is Nothing Then
                Dim i As Integer = 0
                ' If the read fails, i stays 0, which is treated the same as rental being off.
                localDT.SelectScalarInteger("SELECT UseRental FROM MgmtCoSettings", i, "")
                If i = 0 Then
                    Return True
                End If
            Else
                If Not gMgmtCo.UseRental Then Return True
            End If

            Dim params As New ArrayList
            Dim ds As New DataSet
            params.Add(BuildParam.BuildParam(OleDbType.Integer, unitaccountID, "@UnitAccountID", ParameterDirection.Input, 0))
            params.Add(BuildParam.BuildParam(OleDbType.Integer, clientid, "@ClientID", ParameterDirection.Input, 0))

            Dim arg As OleDbParameter() = params.ToArray(GetType(OleDbParameter))
            If Not localDT.ExecuteSPFill("[GetDataForRentalOwnerTransactions]", arg, "TR", ds, ermsg) Then Return False

            Dim batchid As Integer = 0
            Dim ac As Boolean = False

            ' A batch of type 8 and the rent posting codes are loaded only when there is at least
            ' one row. Codes are loaded for the client when clientid is positive, otherwise for
            ' all clients.
            If ds.Tables("TR").Rows.Count > 0 Then
                ac = True
                If Not GetNextBatchID(8, "Rental Owner Rents Transfer Batch", DateTime.Now, "", localDT, batchid, ermsg) Then Return False

                If clientid > 0 Then
                    params = New ArrayList
                    params.Add(BuildParam.BuildParam(OleDbType.Integer, clientid, "@ClientID", ParameterDirection.Input, 0))
                    arg = Nothing
                    arg = params.ToArray(GetType(OleDbParameter))
                    If Not localDT.ExecuteSPFill("LoadRentalGroupRentPostingCodesByClient", arg, "PC", ds, ermsg) Then Return False
                Else
                    If Not localDT.ExecuteSPFill("LoadRentalGroupRentPostingCodes", "PC", ds, ermsg) Then Return False
                End If
            End If


            If ac Then

                Dim uniquepostcodes As New ArrayList
                Dim arClientSplit As New ArrayList

                For Each row As DataRow In ds.Tables("TR").Rows

                    Dim t As New ARTransaction
                    ' Each row becomes one negated transaction: an Amount of 1200.00 posts as
                    ' -1200.00. It is bound to its SourceApplicationID so the applied-payment row
                    ' can be linked after posting.
                    t.Amount = xNullFunctions.decNull(row("Amount")) * -1
                    t.ARBasis = xNullFunctions.iNull(row("ARBasis"))
                    t.BatchID = batchid
                    t.CCID = xNullFunctions.iNull(row("CostCenterID"))
                    ' CostCenterID from the row also fills CCID, the cost-center key used for
                    ' bucketing.
                    t.ClientID = xNullFunctions.iNull(row("ClientID"))
                    t.CostCenterID = xNullFunctions.iNull(row("CostCenterID"))
                    t.Description = "Rents Received " & xNullFunctions.sNull(row("RentalIdentifier"))
                    t.GroupID = xNullFunctions.iNull(row("GroupID"))
                    t.PaymentType = AlmeVo.Enums.PaymentTypes.RentsOwnerPortion
                    t.PostingCodeID = xNullFunctions.iNull(row("PostingCodeID"))
                    t.PostingDate = xNullFunctions.dNull(row("ApplicationDate"))
                    t.Source = AlmeVo.Enums.TransactionSources.Rental
                    t.TAcctID = xNullFunctions.iNull(row("TAcctID"))
                    t.UnitAccountID = xNullFunctions.iNull(row("RGUnitAccountID"))
                    t.BoundTransactions.Add(xNullFunctions.iNull(row("SourceApplicationID")))

                    ' Transactions are bucketed by posting date, cost center and posting code;
                    ' each bucket is one TransactionProcess and posts as one token.
                    Dim tp As TransactionProcess = GetTransactionBucket(arClientSplit, t.PostingDate, t.CCID, t.ClientID, GetPostingCode(uniquepostcodes, t.PostingCodeID, ds))

                    tp.ARTransactions.Add(t)
                    tp.RentsRecievedPaymentBatch = True
                Next

                Dim ar As New ArrayList
                For Each tp As TransactionProcess In arClientSplit
                    Dim newtokenID As Integer = 0
                    ' If a bucket fails, only its own token is rolled back and ermsg becomes
                    ' "Process Failed". Buckets posted before it keep their postings and links.
                    If Not tp.PostAR(localDT, newtokenID, ermsg, False) Then

                        Dim arUsed As New ArrayList
                        arUsed.Add(newtokenID)

                        RollBack(arUsed, localDT)
                        ermsg = "Process Failed"
                        Return False
                    End If
                    ' After a bucket posts, each AppliedPayments row named by a transaction's
                    ' bound ID gets that transaction's new ID as RentalARTransactionID. The
                    ' updates for the bucket run in one ExecuteMultiple call.
                    ar = New ArrayList
                    For Each at As ARTransaction In tp.ARTransactions
                        ar.Add("UPDATE AppliedPayments SET RentalARTransactionID = " & xNullFunctions.iNull(at.ID, 1, True) & " WHERE ID = " & xNullFunctions.iNull(at.BoundTransactions.Item(0), 0, True))
                    Next
                    If ar.Count > 0 Then
                        If Not localDT.ExecuteMultiple(ar, ermsg) Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            ermsg = ermsg & ex.Message
            Return False
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Returns the cached posting code with this ID, or builds it from the matching PC rows and
    ''' caches each one. With no matching row it returns Nothing and caches nothing.
    ''' </summary>
    Private Function GetPostingCode(ByRef ar As ArrayList, ByVal PCID As Integer, ByVal ds As DataSet) As CaliberData.PostingCode
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            For Each pc As CaliberData.PostingCode In ar
                If pc.ID = PCID Then
                    Return pc
                End If
            Next

            Dim p As CaliberData.PostingCode = Nothing
            For Each dr As DataRow In ds.Tables("PC").Select("PostingCodeID = " & xNullFunctions.iNull(PCID, 1, True))
                p = New CaliberData.PostingCode(dr)
                ar.Add(p)
            Next

            Return p
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Returns the bucket with the same cost center, posting date and posting code ID, or creates
    ''' one described as a rents-received batch with GL source APCheck. clientid takes no part in
    ''' the match, so clients sharing those three keys share a bucket.
    ''' </summary>
    Private Function GetTransactionBucket(ByRef ar As ArrayList, ByVal postingdate As Date, ByVal ccid As Integer, ByVal clientid As Integer, ByRef pc As CaliberData.PostingCode) As TransactionProcess
        Dim mPerfStopWatch = Stopwatch.StartNew()
        Try
            For Each x As TransactionProcess In ar
                If x.CostCenterID = ccid And x.PostingDate = postingdate And x.PostingCode.ID = pc.ID Then
                    Return x
                End If
            Next

            Dim t As New TransactionProcess(ccid)
            t.Description = "Rents Received Payment Batch"
            t.PostingCode = pc
            t.PostingDate = postingdate
            t.Source = CaliberData.GeneralLedgerEntry.GLSources.APCheck

            ar.Add(t)
            Return t
        Catch
            Throw
        Finally
            mPerfStopWatch.Stop()
        End Try
    End Function

    ''' <summary>
    ''' Orders transactions by PostingCodeID, then CostCenterID, both ascending: code 7/CC 3, code
    ''' 5/CC 9 and code 7/CC 1 sort as 5/9, 7/1, 7/3. Any exception during a comparison yields 0.
    ''' </summary>
    Private Class arTransComparer
        Implements IComparer

        Function Compare(ByVal xo As Object, ByVal yo As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compare_int As Integer = 0
            Try
                Dim x As ARTransaction = Nothing
                Dim y As ARTransaction = Nothing
                If xo Is Nothing And yo Is Nothing Then
                    compare_int = 0
                ElseIf xo Is Nothing Then
                    'if x is null, y is greater
                    compare_int = -1
                ElseIf yo Is Nothing Then
                    'if y is null, x is greater
                    compare_int = 1
                Else
                    x = CType(xo, ARTransaction)
                    y = CType(yo, ARTransaction)
                End If

                If x.PostingCodeID > y.PostingCodeID Then
                    compare_int = 1
                ElseIf x.PostingCodeID < y.PostingCodeID Then
                    compare_int = -1
                Else : compare_int = 0
                End If

                If compare_int = 0 Then
                    'check ccid
                    If x.CostCenterID > y.CostCenterID Then
                        compare_int = 1
                    ElseIf x.CostCenterID < y.CostCenterID Then
                        compare_int = -1
                    Else : compare_int = 0
                    End If
                End If
            Catch ex As Exception
                compare_int = 0
            End Try
            Return compare_int
        End Function
    End Class

    ''' <summary>
    ''' Aggregates the input transactions for one posting code, with client, unit account, batch,
    ''' date and lockbox values copied from the first of them. Its TransactionAccounts list holds
    ''' one running total per transaction account, which ParseOutTransactions turns into posted
    ''' lines.
    ''' </summary>
    Public Class UniqueClientPostingCodeObject
        Private mAmount As Decimal = 0
        Private mTransactions As New ArrayList
        Private mPostingCodeID As Integer
        Private mPostingCode As CaliberData.PostingCode
        Private mCLientID As Integer = 0
        Private mUnitAccountID As Integer = 0
        Private mPostingDate As Date
        Private mGLTransactionID As Integer = 0
        Private mBatchID As Integer = 0
        Private mDescription As String = ""
        Private mRefNumber As String = ""
        Private mQUAVENOLockboxCheckID As Long = 0
        Private mQUAVENOLockboxType As Integer = 0
        ' Need to know how many transaction accounts are treated with this transaction.
        Private arTransactionAccounts As New ArrayList
        ''' <summary>
        ''' Cached result of GetDefaultTransactionAccountObject; once it is set, the client's
        ''' default is not read again for this object.
        ''' </summary>
        Private mDefaultTransactionAccount As TransactionAccount

        Public Property QUAVENOLockboxCheckID() As Long
            Get
                Return mQUAVENOLockboxCheckID
            End Get
            Set(ByVal value As Long)
                mQUAVENOLockboxCheckID = value
            End Set
        End Property
        Public Property QUAVENOLockboxType() As Integer
            Get
                Return mQUAVENOLockboxType
            End Get
            Set(ByVal value As Integer)
                mQUAVENOLockboxType = value
            End Set
        End Property
        Public ReadOnly Property TransactionAccounts() As ArrayList
            Get
                If arTransactionAccounts Is Nothing Then
                    arTransactionAccounts = New ArrayList
                End If
                Return arTransactionAccounts
            End Get
        End Property

        ''' <summary>
        ''' Returns the existing account object for a nonzero ID, or creates and appends one, so
        ''' repeated IDs add into a single total. An ID of 0 returns Nothing, and the caller then
        ''' falls back to the default.
        ''' </summary>
        Public Function GetTransactionAccountObject(ByVal TAcctID As Integer) As TransactionAccount
            'Get the right transaction account object out of memory and if it doesn't exist, create and add it
            If xNullFunctions.iNull(TAcctID, 0, True) = 0 Then Return Nothing
            For Each ta As TransactionAccount In arTransactionAccounts
                If ta.TransAcctID = TAcctID Then
                    Return ta
                End If
            Next
            Dim newta As New TransactionAccount(TAcctID)
            arTransactionAccounts.Add(newta)
            Return newta
        End Function
        ''' <summary>
        ''' Reads the client's default account ID through GetDefaultTransAccountIDForClient, so
        ''' ClientID must be set first. An account with that ID already in the list is reused;
        ''' otherwise one is created and appended. A failed read shows a message box and returns
        ''' Nothing, and any exception also yields Nothing.
        ''' </summary>
        Public Function GetDefaultTransactionAccountObject(ByRef LocalDT As CaliberData.Data) As TransactionAccount
            Try
                If mDefaultTransactionAccount Is Nothing Then
                    'get default for the client
                    Dim sql As String = "SELECT TAcctID FROM LinkClientToTransactionAccount WHERE IsDefault = 1 AND ClientID = " & xNullFunctions.iNull(mCLientID, 1, True)
                    Dim ps1(0) As OleDbParameter
                    Dim p1 As New OleDbParameter("@ClientID", mCLientID)
                    p1.OleDbType = OleDbType.Integer
                    ps1(0) = p1

                    Dim ermsg As String = ""
                    Dim i As Integer = 0
                    If Not LocalDT.ExecuteSPScalarInteger("GetDefaultTransAccountIDForClient", ps1, i, ermsg) Then
                        MsgBox(ermsg, MsgBoxStyle.Exclamation, gBrandName)
                        Return Nothing
                    End If

                    For Each ta As TransactionAccount In arTransactionAccounts
                        If ta.TransAcctID = i Then
                            mDefaultTransactionAccount = ta
                            Exit For
                        End If
                    Next

                    If mDefaultTransactionAccount Is Nothing Then
                        'Create
                        mDefaultTransactionAccount = New TransactionAccount(i)
                        arTransactionAccounts.Add(mDefaultTransactionAccount)
                    End If
                End If
                Return mDefaultTransactionAccount
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        Public Property Amount() As Decimal
            Get
                Return mAmount
            End Get
            Set(ByVal value As Decimal)
                mAmount = value
            End Set
        End Property
        Public Property Transactions() As ArrayList
            Get
                Return mTransactions
            End Get
            Set(ByVal value As ArrayList)
                mTransactions = value
            End Set
        End Property
        Public Property PostingCodeID() As Integer
            Get
                Return mPostingCodeID
            End Get
            Set(ByVal value As Integer)
                mPostingCodeID = value
            End Set
        End Property
        Public Property RefNumber() As String
            Get
                Return mRefNumber
            End Get
            Set(ByVal value As String)
                mRefNumber = value
            End Set
        End Property
        Public Property ClientID() As Integer
            Get
                Return mCLientID
            End Get
            Set(ByVal value As Integer)
                mCLientID = value
            End Set
        End Property
        Public Property PostingCode() As CaliberData.PostingCode
            Get
                Return mPostingCode
            End Get
            Set(ByVal value As CaliberData.PostingCode)
                mPostingCode = value
            End Set
        End Property
        Public Property UnitAccountID() As Integer
            Get
                Return mUnitAccountID
            End Get
            Set(ByVal value As Integer)
                mUnitAccountID = value
            End Set
        End Property
        Public Property PostingDate() As Date
            Get
                Return mPostingDate
            End Get
            Set(ByVal value As Date)
                mPostingDate = value
            End Set
        End Property
        Public Property GLTransactionID() As Integer
            Get
                Return mGLTransactionID
            End Get
            Set(ByVal value As Integer)
                mGLTransactionID = value
            End Set
        End Property
        Public Property BatchID() As Integer
            Get
                Return mBatchID
            End Get
            Set(ByVal value As Integer)
                mBatchID = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return mDescription
            End Get
            Set(ByVal value As String)
                mDescription = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' One transaction account's running total within an aggregate. AppliedPayments is created
    ''' empty on first read and is handed to the posted line.
    ''' </summary>
    Public Class TransactionAccount
        Private mTransAcctID As Integer = 0
        Private mTotal As Decimal = 0
        Private mAppliedPayments As ArrayList

        Sub New(ByVal iTransAcctID As Integer)
            mTransAcctID = iTransAcctID
        End Sub

        Public Property AppliedPayments() As ArrayList
            Get
                If mAppliedPayments Is Nothing Then
                    mAppliedPayments = New ArrayList
                End If
                Return mAppliedPayments
            End Get
            Set(ByVal value As ArrayList)
                mAppliedPayments = value
            End Set
        End Property
        Public Property TransAcctID() As Integer
            Get
                Return mTransAcctID
            End Get
            Set(ByVal value As Integer)
                mTransAcctID = value
            End Set
        End Property
        Public Property Total() As Decimal
            Get
                Return mTotal
            End Get
            Set(ByVal value As Decimal)
                mTotal = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Compares two boxed Date values in ascending order, which puts the latest date last in the
    ''' application-date lists. If the conversion throws, the catch orders a Nothing argument first
    ''' and otherwise returns 0.
    ''' </summary>
    Public Class DateSorter
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                Dim dateone As Date = CType(x, Date)
                Return Date.Compare(dateone, CType(y, Date))
            Catch
                If x Is Nothing Then Return -1
                If y Is Nothing Then Return 1
                Return 0
            End Try
        End Function
    End Class

End Class
