' Runs the automated lockbox process for one bank through the Alliance API, and posts chargebacks.
' For each batch returned for the bank, batches already processed are dropped. The batch is then
' loaded or created as a BankBatch. Its check and coupon records are saved and matched to
' accounts, and matched, unposted ones are collected into a DataTable that ARAutomation imports in
' one call. Failed records and unmatched records raise alerts, and the batch's success flags are
' saved at the end. Chargebacks are then posted one day at a time from the hard date, and nightly
' transaction processing may follow. The PostChargebacks overloads turn a single date into a
' whole-day window and string account numbers into Long values before handing off. The ByRef eMsg
' carries error text from each helper back to the caller.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums.ConnectionTypes
Imports AlmeVo.Enums.AlertEventTypes
Imports AlmeVo.Enums.AlertSourceTypes
Imports CommonObjects
Imports System.IO
Imports System.Data.OleDb
Imports LanbeDex
Imports PayLeaseAPI
Imports System.ServiceModel
Imports EventFactory
Imports System.Web.Services

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable



    ''' <summary>
    ''' Returns False as soon as a setting lookup, batch save, record save or lockbox import fails,
    ''' and True otherwise. Unmatched accounts and failed alerts inside a batch are mostly logged or
    ''' alerted rather than fatal. The data connection is opened here and owned by this call until
    ''' the Finally block disposes it.
    ''' </summary>
    Private Function RunAllianceAutomation(BankID As Integer, bProcessLockbox As Boolean, bAllowPriorAccountNumbers As Boolean,
                                           sDescription As String, bUseTodayAsPostingDate As Boolean, bProcessTransactions As Boolean,
                                           bAlertForNSF As Boolean, bAlertForNewStatement As Boolean,
                                           processChargebacks As Boolean, dHardDate As Date, iUserRefID As Integer,
                                           InputFolderPath As String, ConnectLiveUsername As String, ConnectLivePassword As String, ByRef eMsg As String) As Boolean
        ' Assigned only when a bank in listELMENIABanks matches BankID. The same instance is
        ' reused for batch retrieval, JSON serialization of records and chargeback posting.
        Dim elmenia As ZalnoTia.AllianceAPI
        ' The same cleanup runs again after each batch's lockbox records are processed.
        KillELMENIADatasets() 'may not be needed, but doesn't hurt

        Dim sSQL As String
        Dim data As CaliberData.Data
        Try
            data = New CaliberData.Data(mCNString, mWSURL, mCNType)
            Dim dtLockboxRecords As DataTable = Nothing
            Dim batchCount As Integer = 0
            ' Two separate failures are checked here. A False result means the management company
            ' key is missing. Otherwise batchCount holds how many bank entries lack API settings.
            ' For example, 1 gives "1 Western Alliance Bank (WAB) does not have…", while 2 gives
            ' "…(WAB)s do not have…".
            If Not ValidateAABAPISettings(batchCount, data) Then
                AddLog("The Alliance Management Company Key is missing.  This lockbox process cannot be run until these settings have been entered (Master Bank List).")
                Return False
            ElseIf batchCount > 0 Then
                AddLog(batchCount & " Western Alliance Bank (WAB)" & IIf(batchCount = 1, " does ", "s do ") & " not have proper ConnectLive! API settings.")
                Return False
            End If


            Dim startTime As Date = Now
            ' Only entries whose BankID matches are processed. If several entries match, each one
            ' builds its own API object and runs the whole batch and chargeback sequence again.
            For Each banks In listELMENIABanks
                If banks.BankID = BankID Then
                    elmenia = New ZalnoTia.AllianceAPI(banks.MgmtCoId, banks.ELMENIAMgmtCoAuthKey, ConnectLiveUsername, ConnectLivePassword)

                    Dim elmeniaUrl As String = ""
                    Dim errMsg As String = ""
                    ' A failed lookup aborts the run. A lookup that succeeds but returns an empty
                    ' string leaves the API object's own BaseUrl unchanged.
                    If Not data.GetSettingValue("Alliance.API.BaseUrl", elmeniaUrl, errMsg) Then
                        AddLog("Error getting url for Western Alliance Bank's API from Caliber.")
                        Return False
                    End If
                    If Not String.IsNullOrEmpty(elmeniaUrl) Then
                        elmenia.BaseUrl = elmeniaUrl
                    End If
                    ' Batches are fetched relative to dHardDate. A Nothing or empty result skips
                    ' straight to chargeback processing.
                    Dim elmeniaBatches = GetBatches(BankID, elmenia, dHardDate, data, eMsg)


                    ' The batch list is handed to RemovePreviouslyProcessedBatches as an Object
                    ' variable and read back afterwards. This means any replacement list that call
                    ' assigns is what the loop iterates.
                    If elmeniaBatches IsNot Nothing AndAlso elmeniaBatches.Count > 0 Then
                        ' elmeniaBatches is reassigned from batches, so the loop below runs over
                        ' whatever batches holds after the removal call.
                        Dim batches As Object = elmeniaBatches
                        'Remove Batches That Have Been Processed Already
                        RemovePreviouslyProcessedBatches(batches, data)

                        elmeniaBatches = batches

                        For Each batch In elmeniaBatches
                            Dim bankBatch As Common_Objects.BankBatch = Nothing
                            Dim ds As New DataSet

                            ConstructDataTable(dtLockboxRecords)

                            ' The batch ID is concatenated directly into the EXEC text. The result
                            ' is filled into a table named "BB".
                            sSQL = "EXEC LoadBankBatch " & AlmeVo.xNullFunctions.iNull(batch.BatchID, 0, True) 'load if already exists in CFD
                            If Not data.SelectFill(sSQL, "BB", ds, eMsg) Then
                                Return False
                            End If
                            ' If more than one row comes back, the BankBatch built from the last
                            ' row is kept.
                            For Each r As DataRow In ds.Tables("BB").Rows
                                bankBatch = New BankBatch(r, iUserRefID)
                            Next
                            'bankBatch will be null if this is a new batch
                            If bankBatch Is Nothing Then
                                ' A new batch is saved immediately so that it has a BankBatchID.
                                ' Records saved below are tied to that ID.
                                bankBatch = New BankBatch(BankBatch.BankBatchSources.ELMENIA, BankID, iUserRefID, batch.BatchID, batch.BatchDate, batch.AttributeDataCount, batch.LockboxCheckCount, 0, 0, 0, 0)
                                If Not bankBatch.Save(data, eMsg) Then
                                    Return False
                                End If
                            Else
                                ' For a batch that already exists, only the attribute count is
                                ' refreshed from the API. Its stored LockboxSuccess decides
                                ' whether lockbox work is repeated.
                                bankBatch.AttributeDataCount = batch.AttributeDataCount
                            End If

                            Dim updateCount As Integer = 0
                            If bProcessLockbox Then
                                Dim unfoundCheckCount As Integer = 0
                                Dim postedCount As Integer = 0

                                'if batch count > 0
                                If batch.LockboxCheckCount > 0 And Not bankBatch.LockboxSuccess Then
                                    Try
                                        startTime = Now

                                        ' Records are sorted with ELMENIALockboxRecordSorter
                                        ' before matching, so they are matched and posted in that
                                        ' order.
                                        batch.LockboxRecords.Sort(New ELMENIALockboxRecordSorter)

                                        For Each r In batch.LockboxRecords
                                            ' Only three kinds of record are handled: document
                                            ' type "check", document type "coupon", or type
                                            ' "unknown" whose trimmed channel is "checkonly". Any
                                            ' other record is skipped but still counts toward
                                            ' updateCount.
                                            If r.DocumentType.ToLower() = "check" Or r.DocumentType.ToLower() = "coupon" Or (r.DocumentType.ToLower() = "unknown" And r.DocumentChannel.Trim().ToLower() = "checkonly") Then

                                                ' Looks the record up by document ID, process date,
                                                ' bank and bank batch. A Nothing result means it has
                                                ' not been stored yet.
                                                Dim rr As LockboxRecord = GetLockboxRecord(r.DocumentID, data, r.ProcessDate, bankBatch.BankID, bankBatch.BankBatchID)

                                                If rr Is Nothing Then 'record isn't already in CFD
                                                    ' A new record is saved before matching, so later
                                                    ' saves update the same stored row.
                                                    rr = New ELMENIALockboxRecord(bankBatch.BankBatchID, r)
                                                    rr.BankAccountNumber = GetBankAccountNumberFromELMENIALockboxTransaction(r, data, eMsg)
                                                    rr.ExtraData = elmenia.GetJSON(r)
                                                    'save to db
                                                    If Not rr.Save(data, eMsg) Then
                                                        Return False
                                                    End If
                                                End If
                                                If rr.ExtraData = "" Then
                                                    rr.ExtraData = elmenia.GetJSON(r)
                                                End If

                                                ' Records already posted, or flagged DoNotProcess,
                                                ' are left untouched. They are neither matched,
                                                ' posted nor alerted.
                                                If Not rr.Posted And Not rr.DoNotProcess Then
                                                    ' Matching runs only for records not yet matched. It
                                                    ' may set eMsg, which the no-match alert below
                                                    ' reuses as its text.
                                                    If Not rr.Matched Then
                                                        FindMatchingAccountELMENIA(rr, r, bAllowPriorAccountNumbers, bUseTodayAsPostingDate, Today, sDescription, data, eMsg)
                                                    End If

                                                    If rr.Matched Then 'Account Match
                                                        Dim isAlreadyPosted As Boolean = False
                                                        If Not isAlreadyPosted Then
                                                            Dim arTransactionID As Integer = 0
                                                            ' A lookup failure is only logged with the prefix
                                                            ' "1704:". arTransactionID then stays 0, so the
                                                            ' record is treated as not yet posted.
                                                            If Not IsELMENIARecordAlreadyPosted(rr.BankBatchID, rr.ExternalID, arTransactionID, data, eMsg) Then
                                                                AddLog("1704:" & eMsg)
                                                            End If
                                                            If arTransactionID > 0 Then
                                                                isAlreadyPosted = True
                                                                rr.ARTransactionID = arTransactionID
                                                            End If
                                                        End If
                                                        If Not isAlreadyPosted Then
                                                            Dim foundDataRow As DataRow = dtLockboxRecords.NewRow()
                                                            foundDataRow.Item("CreditAmount") = rr.ItemAmount
                                                            ' A non-empty check number from the API replaces the
                                                            ' stored reference number before the row takes it.
                                                            If r.CheckNumber <> "" Then
                                                                rr.RefNumber = r.CheckNumber
                                                            End If
                                                            foundDataRow.Item("RefNumber") = rr.RefNumber
                                                            foundDataRow.Item("Unit Account Number") = r.MemberID
                                                            foundDataRow.Item("AttributeData") = elmenia.GetJSON(r)
                                                            foundDataRow.Item("Posting Code ID") = rr.BankAccountNumber
                                                            foundDataRow.Item("LockboxCheckID") = r.DocumentID

                                                            'for ARTransaction (Record 4)
                                                            foundDataRow.Item("LockboxCheckType") = IIf(r.DocumentType.ToLower() = "check", Enums.LockboxDocumentTypes.Check, Enums.LockboxDocumentTypes.Coupon)

                                                            foundDataRow.Item("Grouped") = False
                                                            foundDataRow.Item("AccountNumber") = rr.UnitAccountID
                                                            foundDataRow.Item("PostingDate") = rr.PostingDate
                                                            foundDataRow.Item("Description") = rr.Description
                                                            foundDataRow.Item("PostingCode") = rr.PostingCodeID
                                                            foundDataRow.Item("GroupID") = rr.GroupID
                                                            foundDataRow.Item("ClientID") = rr.ClientID
                                                            foundDataRow.Item("Client") = rr.ClientName
                                                            foundDataRow.Item("TAcctID") = rr.TAcctID
                                                            foundDataRow.Item("DisplayName") = rr.DisplayName
                                                            foundDataRow.Item("RecordID") = rr.RecordID

                                                            dtLockboxRecords.Rows.Add(foundDataRow)
                                                            dtLockboxRecords.AcceptChanges()
                                                        Else
                                                            rr.Posted = True 'was already posted to CFD
                                                        End If
                                                        ' Records queued for import have their AR
                                                        ' transaction ID cleared. ExtraData is then rebuilt
                                                        ' from the record object itself rather than the API
                                                        ' item.
                                                        If Not isAlreadyPosted Then rr.ARTransactionID = 0
                                                        rr.ExtraData = elmenia.GetJSON(rr)
                                                        ' Ties the record to this BankBatch's ID before the
                                                        ' save.
                                                        rr.BatchID = bankBatch.ID

                                                        If Not rr.Save(data, eMsg) Then
                                                            AddLog("Error saving lockbox record")
                                                            AddLog(eMsg)
                                                            Return False
                                                        End If
                                                    Else 'account wasn't matched, send alert
                                                        Try
                                                            ' The alert text is the message left in eMsg if it
                                                            ' is non-empty, and a generic message with the
                                                            ' document ID otherwise. A False result is only
                                                            ' logged, but an exception ends the whole run.
                                                            If Not SendAlert(Enums.AlertEventTypes.NoAccountMatchOnLockboxRefNumber, IIf(eMsg <> "", eMsg, "Unable to find a match for this lockbox record (" & r.DocumentID & ")."), rr.RecordID, 0, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                                                AddLog(eMsg)
                                                            End If
                                                        Catch ex As Exception
                                                            AddLog("Alert Failed")
                                                            AddLog(FormatErrorMessage(ex, 1))
                                                            eMsg = "Alert Failed: " & ex.Message
                                                            Return False
                                                        End Try
                                                        unfoundCheckCount += 1
                                                    End If
                                                End If
                                            End If

                                            updateCount += 1
                                            ' The counter reaches 51 after 51 records, so
                                            ' GCwrap.Collect runs once per 51 records and the
                                            ' count restarts.
                                            If updateCount > 50 Then
                                                GCwrap.Collect()
                                                updateCount = 0
                                            End If
                                        Next

                                        Dim stopTime As Date = Now
                                        Dim elapsedTime = DateDiff(DateInterval.Minute, startTime, stopTime)

                                        'reload these to kill them 
                                        KillELMENIADatasets()


                                        Dim failedCount As Integer = 0
                                        ' Records the API reports as failed are stored with their
                                        ' error message. This happens whether or not they were
                                        ' seen before, so the error text is kept.
                                        For Each r In batch.FailedLockboxRecords
                                            Try
                                                Dim rr As LockboxRecord = GetLockboxRecord(r.DocumentID, data)

                                                If rr Is Nothing Then 'record isn't already in CFD
                                                    rr = New ELMENIALockboxRecord(bankBatch.BankBatchID, r)
                                                    rr.BankAccountNumber = GetBankAccountNumberFromELMENIALockboxTransaction(r, data, eMsg)
                                                End If

                                                rr.ExtraData = elmenia.GetJSON(r)
                                                rr.ErrorMessage = r.ErrorMessage
                                                'save to db
                                                If Not rr.Save(data, eMsg) Then
                                                    Return False
                                                End If

                                                ' Failed records flagged DoNotProcess are saved but
                                                ' raise no alert and are not counted in failedCount.
                                                If Not rr.DoNotProcess Then
                                                    failedCount += 1

                                                    Dim alert As Enums.AlertEventTypes
                                                    ' A record with CheckAmount 0 raises the "is zero"
                                                    ' alert. Any other amount, for example 12.50, raises
                                                    ' the "is invalid" alert.
                                                    If r.CheckAmount = 0 Then
                                                        'zero check amount
                                                        alert = Enums.AlertEventTypes.LockboxCheckAmountFromELMENIALockboxIsZero
                                                    Else
                                                        alert = Enums.AlertEventTypes.LockboxCheckAmountFromELMENIALockboxIsInvalid
                                                    End If

                                                    If Not SendAlert(alert, r.ErrorMessage & vbCrLf & vbCrLf & "Data: " & elmenia.GetJSON(r), rr.RecordID, 0, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                                        AddLog(eMsg)
                                                    End If
                                                End If
                                            Catch ex As Exception
                                                AddLog("Alert Failed")
                                                AddLog(FormatErrorMessage(ex, 1))
                                                eMsg = "Alert Failed: " & ex.Message
                                                Return False
                                            End Try
                                        Next


                                        Dim reportID As Integer = 0
                                        ' The import runs only when at least one matched, unposted
                                        ' row was collected for this batch.
                                        If dtLockboxRecords.Rows.Count > 0 Then
                                            Dim lockboxFileID As Integer = 0
                                            Dim arAuto As New ARAutomation(SharedObjects.Globals.gUsr)
                                            arAuto.LogPath = mlogPath
                                            arAuto.VerboseLogging = bVerbose
                                            Dim strARAutoMatchType As String = "ConnectLive! - Auto-Lockbox"
                                            Dim arUserID As Integer = 0
                                            ' Records a used lockbox file and returns its ID. That
                                            ' ID is later passed to SaveReport, so a failure here
                                            ' aborts the run before any import.
                                            sSQL = "EXEC WriteUsedLockboxFile 'ConnectLive!', 999"
                                            If Not data.SelectScalarInteger(sSQL, lockboxFileID, eMsg) Then
                                                AddLog("Failed to write LB file")
                                                AddLog(eMsg)
                                                eMsg = "Failed to Write LB File: " & eMsg
                                                Return False
                                            Else
                                                'RunLockboxImport with table
                                                If Not arAuto.RunLockboxImportProc(strARAutoMatchType, dtLockboxRecords, arUserID, sDescription, data.ConnectionString, data.URL, data.ConnectionType, False, 0, Enums.LockboxSources.ConnectLive, reportID, 0, eMsg) Then
                                                    'do error-y thing
                                                    bankBatch.LockboxSuccess = False
                                                    postedCount = 0
                                                    Try
                                                        If Not SendAlert(Enums.AlertEventTypes.LockboxFailure, "Lockbox for this batch (" & bankBatch.BatchDate.ToShortDateString & ") failed for the following reason:  " & eMsg, batch.BatchID, 0, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                                            AddLog(eMsg)
                                                        End If
                                                    Catch ex As Exception
                                                        AddLog("Alert Failed")
                                                        AddLog(FormatErrorMessage(ex, 1))
                                                        eMsg = "Alert Failed: " & ex.Message
                                                        Return False
                                                    End Try
                                                    Return False
                                                Else
                                                    'save the pdf
                                                    If Directory.Exists(InputFolderPath) AndAlso Not SaveReport(arAuto, BankID, arUserID, lockboxFileID, InputFolderPath, data, eMsg) Then
                                                        AddLog("Error saving lockbox report.")
                                                        AddLog(eMsg)
                                                    End If

                                                    For Each r As DataRow In dtLockboxRecords.Rows
                                                        ' Each imported row is marked posted by its
                                                        ' RecordID. A failed update is logged and the loop
                                                        ' moves on, so some records can stay unposted.
                                                        sSQL = "UPDATE LockboxRecords SET Posted = 1 WHERE RecordID = " & AlmeVo.xNullFunctions.iNull(r("RecordID"), 1, True)
                                                        If Not data.ExecuteSQL(sSQL, eMsg, Nothing) Then
                                                            AddLog(String.Format("Error updating lockbox record ID {0}", AlmeVo.xNullFunctions.iNull(r("RecordID"), 1, True)))
                                                            AddLog(eMsg)
                                                        End If
                                                    Next
                                                End If
                                            End If

                                            ' Runs only after a successful import, because the
                                            ' failure path has already returned.
                                            sSQL = "EXEC FixLockboxRecordARTransactionMisMatches"
                                            If Not data.ExecuteSQL(sSQL, eMsg, Nothing) Then
                                                AddLog("Error executing FixLockboxRecordARTransactionMisMatches")
                                                AddLog(eMsg)
                                            End If

                                            'new write to table function
                                            WriteToLockboxDocumentsTable(Enums.LockboxSources.ConnectLive, dtLockboxRecords, batch.LockboxRecords, data)

                                            ' The posted count is the number of rows sent to the
                                            ' import. It does not depend on how many of the Posted
                                            ' updates succeeded.
                                            postedCount = dtLockboxRecords.Rows.Count
                                        Else
                                            postedCount = 0
                                        End If

                                        Try
                                            If reportID = 0 Then
                                                AddLog("Report ID is 0; Bank Batch ID: " & batch.BatchID.ToString)
                                            End If
                                            ' Example: with 3 rows posted, 1 unmatched and 1
                                            ' failed, the text ends "(3 records posted, 2 records
                                            ' were unmatched or had zero check amounts)." With 1
                                            ' posted and nothing unmatched it ends "(1 record
                                            ' posted)."
                                            If Not SendAlert(Enums.AlertEventTypes.LockboxSuccess, "Processing Lockbox for this batch (" & bankBatch.BatchDate.ToShortDateString & ") was successful (" & postedCount & " record" & IIf(postedCount = 1, "", "s") & " posted" & IIf(unfoundCheckCount > 0 Or failedCount > 0, ", " & unfoundCheckCount + failedCount & " record" & IIf(unfoundCheckCount + failedCount = 1, " was", "s were") & " unmatched" & IIf(failedCount > 0, " or had zero check amounts", ""), "") & ").", batch.BatchID, reportID, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                                AddLog(eMsg)
                                            End If
                                        Catch ex As Exception
                                            eMsg = "Alert Failed: " & ex.Message
                                            Return False
                                        End Try

                                        ' The batch counts as successful only when no record went
                                        ' unmatched and the API reported no failed records. Failed
                                        ' records flagged DoNotProcess count here too.
                                        bankBatch.LockboxSuccess = unfoundCheckCount = 0 And batch.FailedLockboxRecords.Count = 0
                                    Catch ex As Exception
                                        Try
                                            If Not SendAlert(Enums.AlertEventTypes.LockboxFailure, "Lockbox for this batch (" & bankBatch.BatchDate.ToShortDateString & ") failed for the following reason:  " & ex.Message, batch.BatchID, 0, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                                AddLog(eMsg)
                                            End If
                                        Catch ex2 As Exception
                                            eMsg = "Alert Failed: " & ex2.Message
                                            Return False
                                        End Try
                                    End Try
                                ElseIf Not bankBatch.LockboxSuccess Then
                                    bankBatch.LockboxSuccess = True
                                    Try
                                        If Not SendAlert(Enums.AlertEventTypes.BatchHasNoLockboxRecords, "This batch (" & bankBatch.BatchDate.ToShortDateString & ") had no lockbox records to process.", batch.BatchID, 0, Enums.AlertSourceTypes.AutomatedBankingApiTransactions, data.ConnectionString, data.URL, data.ConnectionType, eMsg, mlogPath, False) Then
                                            AddLog(eMsg)
                                        End If
                                    Catch ex As Exception
                                        eMsg = "Alert Failed: " & ex.Message
                                        Return False
                                    End Try
                                End If

                                ' Saves the batch's lockbox state whenever lockbox processing is
                                ' on, including the exception path above.
                                If Not bankBatch.Save(data, eMsg) Then
                                    Return False
                                End If
                            End If

                            ' This can also run when bProcessLockbox is off, if the stored batch
                            ' was already successful. The result of the save is ignored.
                            If bankBatch.LockboxSuccess Then
                                bankBatch.Success = True
                                bankBatch.Save(data, eMsg)
                            End If
                        Next
                    End If


                    If processChargebacks Then
                        Dim accounts As List(Of Account) = Common_Objects.CommonFunctions.GetAllBankAccounts(BankID, data)
                        Dim accountNumbers As String() = accounts.Select(Function(x) x.BankAccountNumber).ToArray()
                        'Posting only past chargebacks since CFD's start up
                        Dim numberOfDaysSinceStartup As Integer = DateDiff(DateInterval.Day, dHardDate, Today) - 1
                        For i = 0 To numberOfDaysSinceStartup
                            Dim targetDate As Date = dHardDate.AddDays(i)
                            PostChargebacks(elmenia, accountNumbers, targetDate, data)
                        Next
                    End If
                End If
            Next

            If bProcessTransactions Then
                ' Runs after the bank loop, whether or not a matching bank was found. A failure is
                ' logged but does not change the return value.
                If Not RunAllianceNightlyTransactionProcessing(BankID, dHardDate, iUserRefID, ConnectLiveUsername, ConnectLivePassword, eMsg) Then
                    AddLog(eMsg)
                End If
            End If
        Catch ex As Exception
            eMsg = ex.Message
            AddLog(FormatErrorMessage(ex, 1))
            Return False
        Finally
            ' data is disposed first, so an exception from elmenia.Dispose cannot skip it. elmenia is
            ' Nothing when no bank matched BankID, and the empty Catch swallows the resulting
            ' error.
            Try
                If data IsNot Nothing Then
                    data.Dispose()
                    data = Nothing
                End If

                ' When no bank matched, elmenia is Nothing. The Dispose call then throws and the
                ' empty Catch swallows it.
                elmenia.Dispose()
                elmenia = Nothing
            Catch

            End Try
        End Try

        ' Reached only when no step returned False. Logged-only errors, such as failed alerts or
        ' Posted updates, still give True.
        Return True
    End Function

    'Overload post chargebacks functions

    Public Sub PostChargebacks(elmenia As ZalnoTia.AllianceAPI, bankAccountNumbers As String(), targetDate As Date, ldt As CaliberData.Data)
        ' Widens one date to the whole day. For example, a date of 5 March at 14:20 becomes
        ' 00:00:00 to 23:59:59 on 5 March.
        PostChargebacks(elmenia, bankAccountNumbers, New Date(targetDate.Year, targetDate.Month, targetDate.Day, 0, 0, 0), New Date(targetDate.Year, targetDate.Month, targetDate.Day, 23, 59, 59), ldt)
    End Sub

    Public Sub PostChargebacks(elmenia As ZalnoTia.AllianceAPI, bankAccountNumbers As Long(), targetDate As Date, ldt As CaliberData.Data)
        ' Builds the same full-day window as the String overload. The Long account numbers are
        ' passed on unchanged.
        PostChargebacks(elmenia, bankAccountNumbers, New Date(targetDate.Year, targetDate.Month, targetDate.Day, 0, 0, 0), New Date(targetDate.Year, targetDate.Month, targetDate.Day, 23, 59, 59), ldt)
    End Sub

    ''' <summary>
    ''' Converts string account numbers to Long before calling the Long array overload. Each value
    ''' that fails to parse is logged and alerted individually and then left out, without stopping
    ''' the others.
    ''' </summary>
    Public Sub PostChargebacks(elmenia As ZalnoTia.AllianceAPI, bankAcctNumbers As String(), startDate As Date, endDate As Date, ldt As CaliberData.Data)
        Dim bankAcctNumbersLong As New List(Of Long)
        ' Nothing or an empty array is only logged, and no chargebacks are requested.
        If bankAcctNumbers Is Nothing OrElse bankAcctNumbers.Length = 0 Then
            AddLog("No bank account numbers were provided to the PostChargebacks method.")
        Else
            'Convert To Long Because API Only Takes Type Long
            For i = 0 To bankAcctNumbers.Length - 1
                Dim longValue As Long
                ' TryParse drops leading zeros, so "00123" becomes 123. A value such as "12-34"
                ' fails and takes the alert branch.
                If Long.TryParse(bankAcctNumbers(i), longValue) Then
                    bankAcctNumbersLong.Add(longValue)
                Else
                    Dim eMsg As String = ""
                    Dim alertError = String.Format("{0} could not be converted to type long, so it was not checked for chargebacks.", bankAcctNumbers(i))
                    AddLog(alertError)
                    ' Uses a local eMsg, so alert errors are logged here and not returned to the
                    ' caller.
                    If Not SendAlert(Enums.AlertEventTypes.InvalidBankAccountNumberAlert, alertError, 0, 0, Enums.AlertSourceTypes.PostChargebacks, ldt.ConnectionString, ldt.URL, ldt.ConnectionType, eMsg, mlogPath, False) Then
                        AddLog(eMsg)
                    End If
                End If
            Next

            ' The chargeback call is made only if at least one account number parsed. Otherwise
            ' one summary line is logged.
            If bankAcctNumbersLong.Count = 0 Then
                AddLog("None of the bank accounts that were provided could be converted to long. An alert was sent for each account number.")
            Else
                PostChargebacks(elmenia, bankAcctNumbersLong.ToArray(), startDate, endDate, ldt)
            End If
        End If
    End Sub

End Class
