' Pulls one bank's batches from the DataVault API through QUAVENO.Integration and posts their
' lockbox items into receivables. For each batch it backs up the existing LockboxRecords rows and
' loads or creates the matching BankBatch. It then matches check attributes and payment attributes
' to accounts, imports the matched rows through ARAutomation, marks them posted and sends alerts.
' Finally it updates the batch's success flags and rebuilds the lockbox reports when counts
' disagree. After every batch it runs a positive pay cleanup once. The work relies on class state
' set elsewhere: mCNString, mWSURL, mCNType, listQUAVENOVault, mlogPath and bVerbose.
Imports CaliberData, CommonClasses, AlmeVo, QUAVENO, ThirdPartyPrinting, SharedObjects
Imports System.IO, System.ComponentModel

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

    ''' <summary>
    ''' Returns False as soon as any step that aborts the run fails, leaving erMsg with that step's
    ''' error text or with the last numeric stage marker. It returns True once every matching
    ''' setting and batch has been walked and the positive pay step has run. A failed cleanup, a
    ''' failed alert send that returns False, or a failure inside the report block is only logged.
    ''' bAllowPriorAccountNumbers, bUseTodayAsPostingDate and sDescription pass through to
    ''' FindMatchingAccountQUAVENO. sDescription also goes to the lockbox import. dHardDate only
    ''' reaches GetBatches.
    ''' </summary>
    Private Function RunQUAVENOAutomation(BankID As Integer, bProcessLockbox As Boolean, bAllowPriorAccountNumbers As Boolean, sDescription As String, _
                      bUseTodayAsPostingDate As Boolean, bProcessTransactions As Boolean, bAlertForNSF As Boolean, bAlertForNewStatement As Boolean, _
                      dHardDate As Date, iUserRefID As Integer, InputFolderPath As String, ByRef erMsg As String) As Boolean
        ' Stays Nothing unless some API setting's BankID equals the BankID argument. The Finally
        ' block disposes whatever instance was created last.
        Dim quaveno As QUAVENO.Integration = Nothing
        Dim data As CaliberData.Data = Nothing
        ' Holds the batch list returned by GetBatches; the per-batch loop below walks whatever
        ' RemovePreviouslyProcessedBatches leaves in it.
        Dim dtBatches As List(Of TALBERO.DataVault.Sdk.Batch) = Nothing

        Dim bBatchHasStatement As Boolean = False
        ' Reused for every SQL statement in the method. The statements are built by string
        ' concatenation, so each value put into them comes from the SDK objects or from the batch.
        Dim sSQL As String = ""
        Try

            ' The single database connection used by every query, save and alert below; it is
            ' disposed in the Finally block whether the method returns early or completes.
            data = New CaliberData.Data(mCNString, mWSURL, mCNType)

            ' Receives its columns from ConstructDataTable at the start of each batch. The check
            ' loop and the payment loop fill it in turn, and it is cleared between them.
            Dim dtTransaction As DataTable = Nothing
            Dim iUnsatisfactory As Integer = 0

            ' iUnsatisfactory is read back after this call, so the validation reports two things:
            ' whether any credentials exist at all, and how many banks have incomplete ones.
            ' Either condition stops the whole run before any API call.
            Dim bAllAPICredsExist As Boolean = ValidatePPBIAPISettings(iUnsatisfactory, data)

            ' erMsg doubles as a progress marker: each numbered assignment records the stage
            ' reached, so a caller that sees False can tell how far the run got when no call wrote
            ' a real error message.
            erMsg = "1"

            If bAllAPICredsExist = False Then
                AddLog("The DataVault API settings are missing.  This lockbox process cannot be run until these settings have been entered (Master Bank List).")
                erMsg = "2"
                Return False
            End If


            If iUnsatisfactory > 0 Then
                ' The IIf picks singular or plural wording. For example, a count of 1 gives "1
                ' QUAVENO bank does not have…", and a count of 2 gives "2 QUAVENO banks do not
                ' have…".
                AddLog(CStr(iUnsatisfactory) & " QUAVENO bank" & IIf(iUnsatisfactory = 1, " does ", "s do ") & " not have proper DataVault API settings.")
                erMsg = "3"
                Return False
            End If

            erMsg = "4"

            ' The count is logged inside its own Try so that a problem reading the list for
            ' logging cannot end the run here.
            Try
                AddLog("PPBIAPI Count: " & listQUAVENOVault.Count)
            Catch ex As Exception

            End Try
            ' Only settings whose BankID equals the requested bank are processed. A setting for
            ' another bank just advances erMsg to "5" and is skipped.
            For Each apiSetting As Common_Objects.PPBIAPISetting In listQUAVENOVault
                erMsg = "5"
                If apiSetting.BankID = BankID Then
                    erMsg = "6"
                    ' The integration object is built from the setting's API code and password
                    ' with an empty first argument. Every later API call for this bank goes
                    ' through it.
                    quaveno = New QUAVENO.Integration("", apiSetting.PPBIAPICode, apiSetting.QUAVENOPassword)
                    Try
                        ' Logs whatever ExceptionMessage the integration reports after
                        ' construction; the guard keeps a failure while reading it from stopping
                        ' the run.
                        AddLog("talbero: " & quaveno.ExceptionMessage)

                    Catch ex As Exception
                    End Try
                    erMsg = "7"


                    ' GetBatches can overwrite erMsg with its own error text, which is why the
                    ' value is logged immediately before the stage marker replaces it.
                    dtBatches = GetBatches(quaveno, dHardDate, erMsg)
                    AddLog("EMSG 7: " & erMsg)
                    erMsg = "8"
                    If Not dtBatches Is Nothing Then
                        AddLog("Batches Count: " & CStr(dtBatches.Count))
                        erMsg = "9"
                        ' Receives the fetched list and the database connection. The Nothing test
                        ' after it decides which count line gets logged and which text lands in
                        ' erMsg.
                        RemovePreviouslyProcessedBatches(dtBatches, data)
                        If dtBatches Is Nothing Then

                            AddLog("Batches is nothing")
                            erMsg = "Batches Is Nothing"
                        Else
                            AddLog("Batch Count : " & CStr(dtBatches.Count))
                            erMsg = "Batch Count : " & CStr(dtBatches.Count)
                        End If
                        ' Each batch is handled start to finish in this body: backup, bank batch
                        ' load or create, lockbox posting, documents, transactions, statement
                        ' alert, success flags and reports.
                        For Each quavenoBatch As TALBERO.DataVault.Sdk.Batch In dtBatches
                            ' Before anything for this batch is changed, its current
                            ' LockboxRecords rows are copied into LockboxRecordsBak between a
                            ' start marker row and an end marker row, both carrying the time and
                            ' the batch ID. Every error is swallowed, so a failed backup never
                            ' blocks processing.
                            Try
                                AddLog("Writing Prexisting Data")
                                sSQL = "INSERT INTO LockboxRecordsBak (description) values ('Starting Batch " & Date.Now.ToShortDateString & " " & Date.Now.ToLongTimeString & ": " & quavenoBatch.BatchID & "')"
                                data.ExecuteSQL(sSQL, "")
                                ' SELECT * copies every column in table order, so this insert
                                ' depends on LockboxRecordsBak having the same column layout as
                                ' LockboxRecords.
                                sSQL = "INSERT INTO LockboxRecordsBak SELECT * FROM LockboxRecords WHERE BankBatchID = " & quavenoBatch.BatchID

                                data.ExecuteSQL(sSQL, "")
                                sSQL = "INSERT INTO LockboxRecordsBak (description) values ('Ending Batch " & Date.Now.ToShortDateString & " " & Date.Now.ToLongTimeString & ": " & quavenoBatch.BatchID & "')"
                                data.ExecuteSQL(sSQL, "")
                            Catch

                            End Try
                            erMsg = "11"
                            Dim dtBatch As Common_Objects.BankBatch = Nothing
                            Dim ds As New DataSet
                            erMsg = "12"
                            ' Runs for every batch, so each batch starts from a freshly built
                            ' transaction table; the column names written into rows below must
                            ' match what this builds.
                            ConstructDataTable(dtTransaction)
                            erMsg = "13"
                            ' LoadBankBatch looks up the stored bank batch for this SDK batch ID.
                            ' A failed query aborts the whole run, not just this batch.
                            sSQL = "EXEC LoadBankBatch " & AlmeVo.xNullFunctions.iNull(quavenoBatch.BatchID, 0, True)
                            If data.SelectFill(sSQL, "BB", ds, erMsg) = False Then
                                AddLog(String.Format("201 - Bank batches loaded for {0} for Columbia Bank.", quavenoBatch.BatchID))
                                Return False
                            Else
                                erMsg = "14"
                                ' When the query returns several rows, each one replaces dtBatch,
                                ' so the last row wins; when it returns none, dtBatch stays
                                ' Nothing and a new batch is created below.
                                For Each dr As DataRow In ds.Tables("BB").Rows
                                    erMsg = "15"
                                    dtBatch = New Common_Objects.BankBatch(dr, iUserRefID)
                                    erMsg = "16"
                                Next
                            End If
                            erMsg = "17"

                            If dtBatch Is Nothing Then
                                erMsg = "18"
                                ' A batch not yet stored is built from the SDK batch with the
                                ' ManualEntry source and saved right away. The save gives it the
                                ' IDs that the lockbox records and link rows below use. A failed
                                ' save aborts the run.
                                dtBatch = New Common_Objects.BankBatch(quavenoBatch, Common_Objects.BankBatch.BankBatchSources.ManualEntry, BankID, iUserRefID)

                                erMsg = "19"
                                If dtBatch.Save(data, erMsg) = False Then
                                    erMsg = "20"
                                    Return False
                                Else
                                    erMsg = "21"

                                End If
                            Else
                                ' A stored batch keeps its own flags but takes the SDK's current
                                ' attribute count, which drives the lockbox decision just below.
                                dtBatch.AttributeDataCount = quavenoBatch.AttributeDataCount
                            End If

                            ' Clone copies only the columns, so dtDoc starts empty. It collects
                            ' already-posted records whose document entries are missing, and those
                            ' rows are written after lockbox processing.
                            Dim dtDoc As DataTable = dtTransaction.Clone
                            If bProcessLockbox = True Then
                                Dim iTotalMatchedPayments As Integer = 0
                                Dim iTotalMatchedChecks As Integer = 0

                                ' Lockbox work runs only when the SDK reports attribute data and
                                ' the batch has not already succeeded. A batch marked
                                ' LockboxSuccess is skipped on later runs, and a failed one is
                                ' retried.
                                If quavenoBatch.AttributeDataCount > 0 And dtBatch.LockboxSuccess = False Then
                                    Try
                                        ' The attribute data is requested by batch ID only; the
                                        ' Nothing, MinValue and zero arguments leave the other
                                        ' filters unset.
                                        Dim paging = quaveno.FindAttributeData(erMsg, quavenoBatch.BatchID, Nothing, Nothing, Date.MinValue, Date.MinValue, 0D)
                                        If Not paging Is Nothing Then
                                            ' Items are split by exact type string; an attribute
                                            ' whose type is neither "LockboxCheck" nor "Payment"
                                            ' is not processed by either loop.
                                            Dim attributesChecks As List(Of TALBERO.DataVault.Sdk.AttributeData) = paging.Data.FindAll(Function(x) x.AttributeDataType = "LockboxCheck")
                                            Dim attributesPayments As List(Of TALBERO.DataVault.Sdk.AttributeData) = paging.Data.FindAll(Function(x) x.AttributeDataType = "Payment")

                                            AddLog("Checks: " & attributesChecks.Count & ", Payments: " & attributesPayments.Count)
                                            If attributesChecks.Count > 0 Then
                                                For Each quavenoAttribute As TALBERO.DataVault.Sdk.AttributeData In attributesChecks
                                                    ' An existing LockboxRecord is reused by its
                                                    ' AttributeDataID, which keeps its Matched, Posted
                                                    ' and DoNotProcess state across runs. A new one is
                                                    ' created and saved first so it has a RecordID
                                                    ' before matching. Convert.ToInt64 throws on a
                                                    ' non-numeric account number, and that exception is
                                                    ' handled by the outer lockbox Catch.
                                                    Dim lockboxRecord As Common_Objects.LockboxRecord = GetLockboxRecord(quavenoAttribute.AttributeDataID, data)
                                                    If lockboxRecord Is Nothing Then
                                                        lockboxRecord = New Common_Objects.LockboxRecord(dtBatch.BankBatchID, quavenoAttribute)
                                                        lockboxRecord.BankAccountNumber = Convert.ToInt64(quavenoAttribute.AccountNumber)
                                                        ' Payment attributes map to 1 and everything else to
                                                        ' 0. Because this loop holds only "LockboxCheck"
                                                        ' items, every record created here gets 0.
                                                        lockboxRecord.BankDataType = CInt(IIf(quavenoAttribute.AttributeDataType = "Payment", 1, 0))
                                                        If lockboxRecord.Save(data, erMsg) = False Then
                                                            AddLog(String.Format("202 - {0}", erMsg))
                                                            Return False
                                                        End If
                                                    End If
                                                    ' Posted records and records flagged DoNotProcess
                                                    ' are left untouched, so rerunning a batch does not
                                                    ' repost anything already imported.
                                                    If lockboxRecord.Posted = False And lockboxRecord.DoNotProcess = False Then
                                                        ' AndAlso means matching is attempted only for
                                                        ' records not yet matched. In this loop a failed
                                                        ' match stores the error on the record, clears erMsg
                                                        ' and saves the record.
                                                        If lockboxRecord.Matched = False AndAlso FindMatchingAccountQUAVENO(lockboxRecord, quavenoAttribute, bAllowPriorAccountNumbers, bUseTodayAsPostingDate, Today, sDescription, data, erMsg) = False Then
                                                            AddLog("604: " & erMsg)
                                                            lockboxRecord.ErrorMessage = erMsg
                                                            erMsg = ""
                                                            lockboxRecord.Save(data, erMsg)
                                                        End If

                                                        ' Matched is read again after the matching attempt,
                                                        ' because FindMatchingAccountQUAVENO is given the
                                                        ' record and the branch depends on the state the
                                                        ' record has afterward.
                                                        If lockboxRecord.Matched = True Then

                                                            Dim iLockboxCheckID As Integer = 0
                                                            ' The transaction link is reset before the lookup,
                                                            ' so after this block it holds only an ID found by
                                                            ' IsRecordAlreadyPosted, or 0.
                                                            lockboxRecord.ARTransactionID = 0
                                                            ' ParentID is optional on the SDK attribute; without
                                                            ' it the check ID passed to the document test stays
                                                            ' 0.
                                                            If quavenoAttribute.ParentID.HasValue = True Then
                                                                iLockboxCheckID = quavenoAttribute.ParentID.Value
                                                            End If
                                                            Dim bRecordAlreadyPosted As Boolean = False
                                                            Try
                                                                Dim iARTransID = 0
                                                                ' A failed lookup is only logged. iARTransID then
                                                                ' stays 0 and the record is treated as not yet
                                                                ' posted.
                                                                If IsRecordAlreadyPosted(lockboxRecord.ExternalID, iARTransID, data, erMsg) = False Then
                                                                    AddLog("704:" & erMsg)
                                                                End If

                                                                If iARTransID > 0 Then
                                                                    bRecordAlreadyPosted = True
                                                                    lockboxRecord.ARTransactionID = iARTransID
                                                                End If

                                                                ' A record already posted in receivables but without
                                                                ' a lockbox document entry gets a dtDoc row carrying
                                                                ' only its LockboxCheckID, so the document can be
                                                                ' written without posting again.
                                                                If bRecordAlreadyPosted = True AndAlso RecordAlreadyPostedDOC(lockboxRecord.BankDataType, iLockboxCheckID,
                                                                                                                                 quavenoAttribute.AccountNumber, data) = False Then
                                                                    Dim newRowD As DataRow = dtDoc.NewRow
                                                                    Dim attributeData As New Common_Objects.QUAVENOAttributeData(quavenoAttribute.Data)
                                                                    newRowD("LockboxCheckID") = xNullFunctions.lNull(quavenoAttribute.ParentID, 0, True, Nothing)
                                                                    dtDoc.Rows.Add(newRowD)
                                                                    dtDoc.AcceptChanges()
                                                                End If


                                                            Catch ex As Exception

                                                            End Try

                                                            ' Unposted matched records become import rows. The
                                                            ' amount, reference, account, posting and client
                                                            ' fields come from the record as matching left it.
                                                            ' The raw attribute text goes in as AttributeData.
                                                            If bRecordAlreadyPosted = False Then
                                                                Dim newRow As DataRow = dtTransaction.NewRow
                                                                Dim quavenoCheck As New Common_Objects.QUAVENOAttributeData(quavenoAttribute.Data)
                                                                newRow("CreditAmount") = lockboxRecord.ItemAmount
                                                                ' The check number parsed from the attribute text
                                                                ' replaces the record's reference only when it is
                                                                ' non-empty; otherwise the record's existing
                                                                ' RefNumber is used.
                                                                If quavenoCheck.CheckNumber <> "" Then
                                                                    lockboxRecord.RefNumber = quavenoCheck.CheckNumber
                                                                End If
                                                                newRow("RefNumber") = lockboxRecord.RefNumber
                                                                newRow("Unit Account Number") = quavenoCheck.AccountNumber
                                                                newRow("AttributeData") = quavenoAttribute.Data
                                                                newRow("Posting Code ID") = quavenoAttribute.AccountNumber
                                                                newRow("LockboxCheckID") = xNullFunctions.lNull(quavenoAttribute.ParentID, 0, True, Nothing)
                                                                newRow("LockboxCheckType") = lockboxRecord.BankDataType
                                                                newRow("Grouped") = False
                                                                newRow("AccountNumber") = lockboxRecord.UnitAccountID
                                                                newRow("PostingDate") = lockboxRecord.PostingDate
                                                                newRow("Description") = lockboxRecord.Description
                                                                newRow("PostingCode") = lockboxRecord.PostingCodeID
                                                                newRow("GroupID") = lockboxRecord.GroupID
                                                                newRow("ClientID") = lockboxRecord.ClientID
                                                                newRow("Client") = lockboxRecord.ClientName
                                                                newRow("TAcctID") = lockboxRecord.TAcctID
                                                                newRow("DisplayName") = lockboxRecord.DisplayName
                                                                ' RecordID ties the import row back to
                                                                ' LockboxRecords; the Posted update after a
                                                                ' successful import finds each record through this
                                                                ' column.
                                                                newRow("RecordID") = lockboxRecord.RecordID

                                                                dtTransaction.Rows.Add(newRow)
                                                                dtTransaction.AcceptChanges()
                                                            Else
                                                                ' A record already found in receivables is marked
                                                                ' Posted instead of being queued, so later runs skip
                                                                ' it at the Posted check.
                                                                lockboxRecord.Posted = True
                                                            End If

                                                            ' The record is tied to the stored batch's ID and
                                                            ' saved whether it was queued or marked posted. A
                                                            ' failed save aborts the whole run.
                                                            lockboxRecord.BatchID = dtBatch.ID
                                                            If lockboxRecord.Save(data, erMsg) = True Then

                                                            Else
                                                                AddLog(String.Format("203 - {0}", erMsg))
                                                                Return False
                                                            End If
                                                        Else
                                                            ' The unmatched alert carries the current erMsg when
                                                            ' it is non-empty, else a default text quoting the
                                                            ' raw attribute data. It is keyed to the record's
                                                            ' RecordID. Only an exception while sending stops
                                                            ' the run.
                                                            Try
                                                                If SendAlert(36, IIf(erMsg <> "", erMsg, "Unable to find a match for this lockbox record (" & quavenoAttribute.Data &
                                                                                ").  Please double-click to attempt manually matching this record."), lockboxRecord.RecordID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                                    AddLog(erMsg)
                                                                End If

                                                            Catch ex As Exception
                                                                erMsg = "Alert Failed: " & ex.Message
                                                                AddLog(String.Format("204 - {0}", erMsg))
                                                                Return False
                                                            End Try

                                                            ' Despite its name, this counter goes up once per
                                                            ' record that reached the unmatched branch; it feeds
                                                            ' the unmatched part of the alert text and the
                                                            ' batch's success flag.
                                                            iTotalMatchedPayments += 1
                                                        End If
                                                    End If
                                                Next
                                                ' Receives a count from RunLockboxImportProc that is
                                                ' passed on as an argument of the checks success
                                                ' alert.
                                                Dim cchecks As Integer = 0
                                                ' The import runs only when at least one row was
                                                ' queued; otherwise the checks phase reports zero
                                                ' records posted.
                                                If dtTransaction.Rows.Count > 0 Then

                                                    Dim LBFileID As Integer = 0
                                                    Dim aList As ARAutomation = New ARAutomation(SharedObjects.Globals.gUsr)
                                                    aList.LogPath = mlogPath


                                                    aList.VerboseLogging = bVerbose

                                                    Dim sLockboxBatchSource As String = "DataVault - Auto-Lockbox"
                                                    Dim iLockboxFileID As Integer = 0

                                                    ' WriteUsedLockboxFile returns a lockbox file ID,
                                                    ' which is linked to this bank batch. The report
                                                    ' queries at the end of the batch join through that
                                                    ' link. A failure to get the ID aborts the run,
                                                    ' while a failed link insert is ignored.
                                                    sSQL = "EXEC WriteUsedLockboxFile 'DataVault', 999"
                                                    If data.SelectScalarInteger(sSQL, LBFileID, erMsg) = False Then
                                                        erMsg = "Failed to Write LB File: " & erMsg
                                                        AddLog(String.Format("205 - {0}", erMsg))
                                                        Return False
                                                    Else
                                                        Try
                                                            sSQL = "INSERT INTO LinkBankBatchToLockboxFile (LBFileID, BBID) VALUES (" & AlmeVo.xNullFunctions.iNull(LBFileID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(dtBatch.BankBatchID, 1, True) & ")"
                                                            data.ExecuteSQL(sSQL, erMsg)
                                                        Catch
                                                        End Try
                                                    End If

                                                    ' The queued rows are imported as one lockbox file
                                                    ' under the "DataVault - Auto-Lockbox" source. If
                                                    ' the import fails, the batch is marked
                                                    ' unsuccessful, a failure alert is sent and the
                                                    ' whole run returns False. The batch is not saved on
                                                    ' that path.
                                                    If aList.RunLockboxImportProc(sLockboxBatchSource, dtTransaction,
                                                                                  iLockboxFileID, sDescription, data.ConnectionString, data.URL, data.ConnectionType, False, 0, Enums.LockboxSources.ManualEntry, cchecks, 0, erMsg) = False Then

                                                        dtBatch.LockboxSuccess = False
                                                        dtBatch.RecordsPosted += 1
                                                        iTotalMatchedChecks = 0
                                                        Try
                                                            If SendAlert(35, "Lockbox for this batch (" & dtBatch.BatchDate.ToShortDateString &
                                                                         ") failed for the following reason:  " & erMsg, quavenoBatch.BatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                                AddLog(erMsg)
                                                            End If

                                                        Catch ex As Exception
                                                            erMsg = "Alert Failed: " & ex.Message
                                                            AddLog("206 - Alert Failed")
                                                            AddLog(FormatErrorMessage(ex, 1))
                                                            Return False
                                                        End Try
                                                        Return False
                                                    Else
                                                        ' The report is saved only when the input folder
                                                        ' exists; a failed save is logged and does not stop
                                                        ' posting.
                                                        If Directory.Exists(InputFolderPath) = True Then
                                                            If SaveReport(aList, BankID, iLockboxFileID, LBFileID, InputFolderPath, data, erMsg) = False Then
                                                                AddLog(erMsg)
                                                            End If
                                                        End If

                                                        ' Each imported row's LockboxRecords entry is marked
                                                        ' posted through the RecordID column. The update
                                                        ' results are not checked.
                                                        For Each dr As DataRow In dtTransaction.Rows
                                                            sSQL = "UPDATE LockboxRecords SET Posted = 1 WHERE RecordID = " & AlmeVo.xNullFunctions.iNull(dr("RecordID"), 1, True)
                                                            data.ExecuteSQL(sSQL, erMsg)
                                                        Next

                                                        ' Runs after the Posted updates and before the
                                                        ' documents table is written.
                                                        sSQL = "EXEC FixLockboxRecordARTransactionMisMatches"
                                                        data.ExecuteSQL(sSQL, erMsg)
                                                        WriteToLockboxDocumentsTable(Enums.LockboxSources.ManualEntry, dtTransaction, Nothing, data)

                                                        ' RecordsPosted accumulates over runs. A nonzero
                                                        ' value, together with Updated, is one of the
                                                        ' triggers for rebuilding reports at the end of the
                                                        ' batch.
                                                        dtBatch.RecordsPosted += dtTransaction.Rows.Count
                                                        iTotalMatchedChecks = dtTransaction.Rows.Count
                                                    End If


                                                Else
                                                    iTotalMatchedChecks = 0
                                                End If
                                                Try
                                                    ' The success alert reports both counts. For
                                                    ' example, 3 posted and 1 unmatched gives "(3
                                                    ' records posted, 1 record was unmatched)."; 1
                                                    ' posted and none unmatched gives "(1 record
                                                    ' posted)." Only an exception while sending aborts
                                                    ' the run.
                                                    If SendAlert(34, "Processing Lockbox (checks) for this batch (" & dtBatch.BatchDate.ToShortDateString & ") was successful (" & iTotalMatchedChecks & " record" & IIf(iTotalMatchedChecks = 1, "", "s") & " posted" & IIf(iTotalMatchedPayments > 0, ", " & iTotalMatchedPayments & " record" & IIf(iTotalMatchedPayments = 1, " was", "s were") & " unmatched", "") & ").", quavenoBatch.BatchID, cchecks, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                        AddLog(erMsg)
                                                    End If
                                                Catch ex As Exception
                                                    erMsg = "Alert Failed: " & ex.Message
                                                    AddLog("209 - Alert Failed")
                                                    AddLog(FormatErrorMessage(ex, 1))
                                                    Return False
                                                End Try
                                            End If
                                            ' The table is emptied so the payment import contains
                                            ' only payment rows. The unmatched counter is not
                                            ' reset, so it carries check-phase misses into the
                                            ' payment phase.
                                            dtTransaction.Rows.Clear()
                                            dtTransaction.AcceptChanges()

                                            If attributesPayments.Count > 0 Then
                                                ' The same flow as the check loop, over "Payment"
                                                ' items, so records created here get BankDataType 1.
                                                For Each quavenoAttribute As TALBERO.DataVault.Sdk.AttributeData In attributesPayments
                                                    Dim lockboxRecord As Common_Objects.LockboxRecord = GetLockboxRecord(quavenoAttribute.AttributeDataID, data)
                                                    If lockboxRecord Is Nothing Then
                                                        lockboxRecord = New Common_Objects.LockboxRecord(dtBatch.BankBatchID, quavenoAttribute)
                                                        lockboxRecord.BankAccountNumber = Convert.ToInt64(quavenoAttribute.AccountNumber)
                                                        lockboxRecord.BankDataType = CInt(IIf(quavenoAttribute.AttributeDataType = "Payment", 1, 0))
                                                        If lockboxRecord.Save(data, erMsg) = False Then
                                                            AddLog(String.Format("202 - {0}", erMsg))
                                                            Return False
                                                        End If
                                                    End If
                                                    If lockboxRecord.Posted = False And lockboxRecord.DoNotProcess = False Then
                                                        ' Unlike the check loop, a failed match here is only
                                                        ' logged; the error is not stored on the record or
                                                        ' saved before the branch below.
                                                        If lockboxRecord.Matched = False AndAlso FindMatchingAccountQUAVENO(lockboxRecord, quavenoAttribute, bAllowPriorAccountNumbers, bUseTodayAsPostingDate, Today, sDescription, data, erMsg) = False Then
                                                            AddLog("604: " & erMsg)
                                                        End If

                                                        If lockboxRecord.Matched = True Then

                                                            Dim iLockboxCheckID As Integer = 0
                                                            lockboxRecord.ARTransactionID = 0
                                                            If quavenoAttribute.ParentID.HasValue = True Then
                                                                iLockboxCheckID = quavenoAttribute.ParentID.Value
                                                            End If
                                                            ' Same duplicate test as for checks: a receivables
                                                            ' transaction found for the ExternalID marks the
                                                            ' record posted, and a missing document entry queues
                                                            ' a dtDoc row.
                                                            Dim bRecordAlreadyPosted As Boolean = False
                                                            Try
                                                                Dim iARTransID = 0
                                                                If IsRecordAlreadyPosted(lockboxRecord.ExternalID, iARTransID, data, erMsg) = False Then
                                                                    AddLog("714:" & erMsg)
                                                                End If

                                                                If iARTransID > 0 Then
                                                                    bRecordAlreadyPosted = True
                                                                    lockboxRecord.ARTransactionID = iARTransID
                                                                End If

                                                                If bRecordAlreadyPosted = True AndAlso RecordAlreadyPostedDOC(lockboxRecord.BankDataType, iLockboxCheckID,
                                                                                                                               quavenoAttribute.AccountNumber, data) = False Then
                                                                    Dim newRowD As DataRow = dtDoc.NewRow
                                                                    Dim attributeData As New Common_Objects.QUAVENOAttributeData(quavenoAttribute.Data)
                                                                    newRowD("LockboxCheckID") = xNullFunctions.lNull(quavenoAttribute.ParentID, 0, True, Nothing)
                                                                    dtDoc.Rows.Add(newRowD)
                                                                    dtDoc.AcceptChanges()
                                                                End If



                                                            Catch ex As Exception

                                                            End Try
                                                            ' Unposted matched payments are queued with the same
                                                            ' column mapping as checks, so both imports share
                                                            ' one table layout.
                                                            If bRecordAlreadyPosted = False Then
                                                                Dim newRow As DataRow = dtTransaction.NewRow
                                                                Dim quavenoCheck As New Common_Objects.QUAVENOAttributeData(quavenoAttribute.Data)
                                                                newRow("CreditAmount") = lockboxRecord.ItemAmount
                                                                If quavenoCheck.CheckNumber <> "" Then
                                                                    lockboxRecord.RefNumber = quavenoCheck.CheckNumber
                                                                End If
                                                                newRow("RefNumber") = lockboxRecord.RefNumber
                                                                newRow("Unit Account Number") = quavenoCheck.AccountNumber
                                                                newRow("AttributeData") = quavenoAttribute.Data
                                                                newRow("Posting Code ID") = quavenoAttribute.AccountNumber
                                                                newRow("LockboxCheckID") = xNullFunctions.lNull(quavenoAttribute.ParentID, 0, True, Nothing)
                                                                newRow("LockboxCheckType") = lockboxRecord.BankDataType
                                                                newRow("Grouped") = False
                                                                newRow("AccountNumber") = lockboxRecord.UnitAccountID
                                                                newRow("PostingDate") = lockboxRecord.PostingDate
                                                                newRow("Description") = lockboxRecord.Description
                                                                newRow("PostingCode") = lockboxRecord.PostingCodeID
                                                                newRow("GroupID") = lockboxRecord.GroupID
                                                                newRow("ClientID") = lockboxRecord.ClientID
                                                                newRow("Client") = lockboxRecord.ClientName
                                                                newRow("TAcctID") = lockboxRecord.TAcctID
                                                                newRow("DisplayName") = lockboxRecord.DisplayName
                                                                newRow("RecordID") = lockboxRecord.RecordID

                                                                dtTransaction.Rows.Add(newRow)
                                                                dtTransaction.AcceptChanges()
                                                            Else
                                                                lockboxRecord.Posted = True
                                                            End If

                                                            ' As with checks, a failed save of the record aborts
                                                            ' the whole run.
                                                            lockboxRecord.BatchID = dtBatch.ID
                                                            If lockboxRecord.Save(data, erMsg) = True Then
                                                            Else
                                                                AddLog(String.Format("203: {0}", erMsg))
                                                                Return False
                                                            End If
                                                        Else
                                                            ' Unmatched payments raise the same per-record alert
                                                            ' as unmatched checks and add to the same counter.
                                                            Try
                                                                If SendAlert(36, IIf(erMsg <> "", erMsg, "Unable to find a match for this lockbox record (" & quavenoAttribute.Data &
                                                                                ").  Please double-click to attempt manually matching this record."), lockboxRecord.RecordID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                                    AddLog(erMsg)
                                                                End If

                                                            Catch ex As Exception
                                                                erMsg = "Alert Failed: " & ex.Message
                                                                AddLog("204 - Alert Failed")
                                                                AddLog(FormatErrorMessage(ex, 1))
                                                                Return False
                                                            End Try
                                                            iTotalMatchedPayments += 1
                                                        End If
                                                    End If

                                                Next

                                                ' Receives the import's count for the ePayments
                                                ' success alert, just as cchecks does for checks.
                                                Dim cPayments As Integer = 0


                                                If dtTransaction.Rows.Count > 0 Then

                                                    Dim LBFileID As Integer = 0
                                                    Dim aList As ARAutomation = New ARAutomation(SharedObjects.Globals.gUsr)
                                                    aList.LogPath = mlogPath


                                                    aList.VerboseLogging = bVerbose

                                                    Dim sLockboxBatchSource As String = "DataVault - Auto-Lockbox"
                                                    Dim iLockboxFileID As Integer = 0

                                                    ' Each phase that imports rows writes its own
                                                    ' lockbox file and links it to the bank batch. A
                                                    ' batch with both checks and payments gets two link
                                                    ' rows.
                                                    sSQL = "EXEC WriteUsedLockboxFile 'DataVault', 999"
                                                    If data.SelectScalarInteger(sSQL, LBFileID, erMsg) = False Then
                                                        erMsg = "Failed to Write LB File: " & erMsg
                                                        AddLog(String.Format("205 - {0}", erMsg))
                                                        Return False
                                                    Else

                                                        sSQL = "INSERT INTO LinkBankBatchToLockboxFile (LBFileID, BBID) VALUES (" & AlmeVo.xNullFunctions.iNull(LBFileID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(dtBatch.BankBatchID, 1, True) & ")"
                                                        data.ExecuteSQL(sSQL, erMsg)

                                                    End If

                                                    ' A failed payment import marks the batch
                                                    ' unsuccessful, alerts and ends the run with False,
                                                    ' the same as a failed check import.
                                                    If aList.RunLockboxImportProc(sLockboxBatchSource, dtTransaction,
                                                                                  iLockboxFileID, sDescription, data.ConnectionString, data.URL, data.ConnectionType, False, 0, Enums.LockboxSources.ManualEntry, cPayments, 0, erMsg) = False Then

                                                        dtBatch.LockboxSuccess = False
                                                        iTotalMatchedChecks = 0
                                                        Try
                                                            If SendAlert(35, "Lockbox for this batch (" & dtBatch.BatchDate.ToShortDateString &
                                                                         ") failed for the following reason:  " & erMsg, quavenoBatch.BatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                                AddLog(erMsg)

                                                            End If

                                                        Catch ex As Exception
                                                            erMsg = "Alert Failed: " & ex.Message
                                                            AddLog(String.Format("206 - Alert Failed: {0}.", FormatErrorMessage(ex, 1)))
                                                            Return False
                                                        End Try
                                                        Return False
                                                    Else
                                                        If Directory.Exists(InputFolderPath) = True Then

                                                            If SaveReport(aList, BankID, iLockboxFileID, LBFileID, InputFolderPath, data, erMsg) = False Then
                                                                AddLog(erMsg)
                                                            End If

                                                        End If
                                                        For Each dr As DataRow In dtTransaction.Rows
                                                            sSQL = "UPDATE LockboxRecords SET Posted = 1 WHERE RecordID = " & AlmeVo.xNullFunctions.iNull(dr("RecordID"), 1, True)
                                                            data.ExecuteSQL(sSQL, erMsg)
                                                        Next

                                                        sSQL = "EXEC FixLockboxRecordARTransactionMisMatches"
                                                        data.ExecuteSQL(sSQL, erMsg)
                                                        WriteToLockboxDocumentsTable(Enums.LockboxSources.ManualEntry, dtTransaction, Nothing, data)

                                                        ' Reuses iTotalMatchedChecks as the posted count for
                                                        ' the ePayments alert; it is overwritten here or set
                                                        ' to 0 in the Else.
                                                        iTotalMatchedChecks = dtTransaction.Rows.Count
                                                        dtBatch.RecordsPosted += dtTransaction.Rows.Count
                                                    End If
                                                Else
                                                    iTotalMatchedChecks = 0
                                                End If

                                                Try
                                                    ' The same wording rules as the checks alert,
                                                    ' labelled ePayments. Its unmatched count includes
                                                    ' misses from both loops.
                                                    If SendAlert(34, "Processing Lockbox (ePayments) for this batch (" & dtBatch.BatchDate.ToShortDateString & ") was successful (" & iTotalMatchedChecks & " record" & IIf(iTotalMatchedChecks = 1, "", "s") & " posted" & IIf(iTotalMatchedPayments > 0, ", " & iTotalMatchedPayments & " record" & IIf(iTotalMatchedPayments = 1, " was", "s were") & " unmatched", "") & ").", quavenoBatch.BatchID, cPayments, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                        AddLog(erMsg)

                                                    End If

                                                Catch ex As Exception
                                                    erMsg = "Alert Failed: " & ex.Message
                                                    AddLog("209 - Alert Failed")
                                                    AddLog(FormatErrorMessage(ex, 1))
                                                    Return False
                                                End Try


                                            End If
                                            ' The assignment stores the comparison result: lockbox
                                            ' processing counts as successful only when no record
                                            ' in either loop went to the unmatched branch. For
                                            ' example, 2 unmatched gives False, so the batch is
                                            ' picked up again on a later run.
                                            dtBatch.LockboxSuccess = iTotalMatchedPayments = 0
                                        Else
                                            ' When the API returns no attribute data, the batch
                                            ' stays unsuccessful, so the condition for lockbox
                                            ' work still holds on the next run.
                                            dtBatch.LockboxSuccess = False
                                        End If

                                    Catch ex As Exception
                                        Try
                                            If SendAlert(35, "Lockbox for this batch (" & dtBatch.BatchDate.ToShortDateString &
                                                         ") failed for the following reason:  " & ex.Message, quavenoBatch.BatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                                AddLog(erMsg)

                                            End If

                                        Catch ex1 As Exception
                                            erMsg = "Alert Failed: " & ex1.Message
                                            AddLog("210 - Alert Failed.")
                                            AddLog(FormatErrorMessage(ex1, 1))
                                            Return False
                                        End Try
                                    End Try
                                ElseIf dtBatch.LockboxSuccess = False Then
                                    'if no lockbox records, then still send a 'no records' alert
                                    dtBatch.LockboxSuccess = True
                                    Try
                                        AddLog("Sending No Record Alert")
                                        If SendAlert(37, "This batch (" & dtBatch.BatchDate.ToShortDateString & ") had no lockbox records to process.", quavenoBatch.BatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                            AddLog(erMsg)
                                        End If
                                    Catch ex As Exception
                                        erMsg = "Alert Failed: " & ex.Message
                                        AddLog("211 - Alert Failed")
                                        AddLog(FormatErrorMessage(ex, 1))
                                        Return False
                                    End Try
                                End If
                                ' The batch flags and counts from lockbox processing are saved
                                ' here; a failed save aborts the run.
                                If dtBatch.Save(data, erMsg) = False Then
                                    AddLog("101 - Error saving bank batch.")
                                    AddLog(erMsg)
                                    Return False
                                End If
                            End If
                            ' Writes the documents for already-posted records collected during
                            ' both loops. It runs outside the lockbox branch, and dtDoc is empty
                            ' when lockbox processing did not run.
                            If dtDoc.Rows.Count > 0 Then
                                WriteToLockboxDocumentsTable(Enums.LockboxSources.ManualEntry, dtDoc, Nothing, data)
                            End If
                            ' When this branch is not taken, TransactionSuccess is forced True so
                            ' transaction data never keeps the batch from succeeding.
                            If bProcessTransactions = True And bBatchHasStatement = True Then
                                If quavenoBatch.TransactionCount > 0 And dtBatch.TransactionSuccess = False Then
                                    Try
                                        Dim polist As List(Of Common_Objects.QUAVENOTransaction) = quaveno.FindTransactionData(quavenoBatch.BatchID)
                                        If polist.Count > 0 Then
                                            For Each po As Common_Objects.QUAVENOTransaction In polist
                                            Next
                                        End If
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' A batch with no transactions, or one already done, is marked
                                    ' successful here, and the no-transactions alert is sent only
                                    ' the first time.
                                    If dtBatch.TransactionSuccess = False Then
                                        dtBatch.TransactionSuccess = True
                                        If SendAlert(41, "This batch (" & dtBatch.BatchDate.ToShortDateString & ") had no transaction records to process.", quavenoBatch.BatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                            AddLog(erMsg)
                                        End If
                                    End If
                                End If
                                ' The save result is not checked, so a failure here does not stop
                                ' the run.
                                dtBatch.Save(data, erMsg)

                            Else
                                dtBatch.TransactionSuccess = True
                            End If


                            ' StatementAlertSent makes the statement alert a one-time event per
                            ' batch. For example, a count of 2 reads "2 bank statements are
                            ' available…" and a count of 1 reads "1 bank statement is available…".
                            If bAlertForNewStatement = True AndAlso quavenoBatch.StatementCount > 0 And dtBatch.StatementAlertSent = False Then
                                If SendAlert(38, quavenoBatch.StatementCount & " bank statement" & IIf(quavenoBatch.StatementCount = 1, " is", "s are") & " available from Columbia Bank for " & quavenoBatch.BatchDataDate.ToShortDateString & ".", dtBatch.BankBatchID, 0, 8, data.ConnectionString, data.URL, data.ConnectionType, erMsg, mlogPath, False) = False Then
                                    AddLog(erMsg)
                                End If
                                dtBatch.StatementAlertSent = True
                                dtBatch.Save(data, erMsg)
                            End If

                            ' The batch is marked fully successful only when both the lockbox and
                            ' transaction flags are set, which may take several runs.
                            If dtBatch.LockboxSuccess = True And dtBatch.TransactionSuccess = True Then
                                dtBatch.Success = True
                                dtBatch.Save(data, erMsg)
                            End If

                            ' The report check runs for every batch, processed or skipped. Any
                            ' error in it is logged and the loop moves on to the next batch.
                            Try
                                AddLog("Reports")


                                ' Counts the non-deleted reports linked to this bank batch through
                                ' the lockbox file links written during import.
                                sSQL = "SELECT ReportCount = COUNT(lr.ReportID) " &
                                                                      "From LinkBankBatchToLockboxFile lnk " &
                                                                      "INNER Join LockboxReports lr ON lr.LockboxFileID = lnk.LBFileID And lr.IsDeleted = 0 " &
                                                                      "WHERE lnk.BBID = " & AlmeVo.xNullFunctions.iNull(dtBatch.BankBatchID, 1, True)
                                Dim lrptCount As Integer = 0
                                data.SelectScalarInteger(sSQL, lrptCount, erMsg)


                                ' Counts the distinct data sources among this batch's lockbox
                                ' records; one report per source is expected.
                                sSQL = "SELECT COUNT(DISTINCT BankDataSource) FROM LockboxRecords WHERE BankBatchID = " & AlmeVo.xNullFunctions.iNull(dtBatch.BankBatchID, 1, True)

                                Dim BankDataSources As Integer = 0
                                data.SelectScalarInteger(sSQL, BankDataSources, erMsg)

                                ' Counts linked reports that have no stored document blob.
                                sSQL = "SELECT  COUNT(lr.ReportID) " &
                                            "From LinkBankBatchToLockboxFile lnk " &
                                            "INNER Join LockboxReports lr ON lr.LockboxFileID = lnk.LBFileID And lr.IsDeleted = 0 " &
                                            "WHERE DocBlob IS NULL AND lnk.BBID = " & AlmeVo.xNullFunctions.iNull(dtBatch.BankBatchID, 1, True)
                                Dim NoDocs As Integer = 0
                                data.SelectScalarInteger(sSQL, NoDocs, erMsg)

                                AddLog("Report Results " + BankDataSources.ToString + " " + lrptCount.ToString + " " + NoDocs.ToString)
                                ' Reports are rebuilt when the batch was updated with records
                                ' posted, when the report count differs from the source count, or
                                ' when any report lacks its document. For example, 2 sources but 1
                                ' report triggers a rebuild. A failed rebuild is only logged.
                                If (dtBatch.Updated = True And dtBatch.RecordsPosted <> 0) Or (lrptCount <> BankDataSources) Or (NoDocs <> 0) Then
                                    AddLog("Rebuilding Reports" + BankDataSources.ToString + " " + lrptCount.ToString + " " + NoDocs.ToString)
                                    If RebuildLockboxReports(dtBatch.BankBatchID, erMsg) = False Then
                                        AddLog("553: " & erMsg)
                                    End If
                                End If
                                'Instead of rewriting the counts again, I decided it best to just rebuild the reports instead.

                            Catch ex As Exception
                                AddLog(FormatErrorMessage(ex, 1))
                            End Try

                        Next
                    End If
                End If
            Next

            ' Positive pay cleanup runs once per call, after all batches, even when no API setting
            ' matched the bank.
            Dim ppGeneration As New PositivePayFileGeneration
            Dim dlr As Date

            sSQL = "EXEC LoadSetting 'LastPPBIPPDate'"
            ' The last cleanup time comes from a stored setting. If it is never assigned, dlr
            ' keeps Date's default value, which is earlier than any current time.
            data.SelectScalarObject(sSQL, dlr, "d", erMsg)


            ' The cleanup runs whenever the stored time is earlier than twelve hours from now. For
            ' example, a stored time of yesterday 09:00 against a current time of today 08:00
            ' compares with today 20:00, so the cleanup runs.
            If dlr < Now.AddHours(12) Then
                If ppGeneration.RunQUAVENOPositivePayCleanup(data.ConnectionString, data.ConnectionType, data.URL, dlr, erMsg) = False Then
                    AddLog("Positive Pay Cleanup Failed: " & erMsg)

                Else
                    AddLog(erMsg)
                    AddLog("Positive Pay Cleanup Successful")
                    ' The current time is stored only after a successful cleanup, so a failure
                    ' leaves the old value and the next call tries again. Now.ToString writes it
                    ' in the current culture's format.
                    sSQL = "EXEC SaveSetting 'LastPPBIPPDate', '" & Now.ToString & "'"
                    data.ExecuteSQL(sSQL, "")
                End If
                '############### End Position Pay Cleanup ####################################

            End If

        Catch ex As Exception
            ' Any exception not caught by an inner block ends the run here with the exception
            ' message in erMsg, and the Finally block still releases the connection.
            erMsg = ex.Message
            AddLog(String.Format("220 - {0}", erMsg))
            AddLog(FormatErrorMessage(ex, 1))
            Return False
        Finally
            Try
                If Not data Is Nothing Then
                    data.Dispose()
                    data = Nothing
                End If
                ' quaveno is Nothing when no setting matched BankID, and the resulting exception is
                ' swallowed here. data is released first so that case cannot skip disposing it.
                quaveno.Dispose()
                quaveno = Nothing
            Catch ex As Exception

            End Try

        End Try
        ' Reached after every matching setting and batch has been handled and the positive pay
        ' step has run, even if that cleanup failed.
        Return True
    End Function
End Class
