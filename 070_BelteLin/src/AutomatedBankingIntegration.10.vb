' Pulls a day's lockbox batch from an integrated bank's API and stores it with matched account
' data, then posts each unprocessed batch through the AR lockbox import and reports the outcome by
' alerts. ProcessLockboxByBank drives the flow. DownloadBankBatches fetches the batch through the
' IIntegratedBank chosen by GetIntegratedBank and persists it with SaveBankBatch and
' SaveLockboxRecord, then GetUnprocessedBankBatches supplies the batches to post. Each database
' helper opens its own Data object from the shared mCNString, mWSURL and mCNType fields, and both
' save routines read a generated ID back from an output parameter at a fixed list position. The
' batch header must be saved before its records, because each record takes the header's new ID as
' its batch ID.
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Math
Imports AlmeVo
Imports Integrations.Banking
Imports CommonClasses
Imports CaliberData
Imports Common_Objects
Imports Alerts
Imports SharedObjects
Imports LoggingService

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

    ''' <summary>
    ''' Downloads the batch for one bank and date, then posts every unprocessed batch for that bank.
    ''' A download failure aborts the whole call, while a failure to list batches is only logged and
    ''' leaves nothing to loop over. For each batch, records are saved, the postable ones are
    ''' imported, an alert reports failure, emptiness or success, and reports are rebuilt when the
    ''' database holds data for the batch. The batch's LockboxSuccess flag is then saved. An
    ''' exception from a failed alert or a failed rebuild leaves the loop, so later batches are not
    ''' processed in that call.
    ''' </summary>
    Private Sub ProcessLockboxByBank(bankId As Integer, batchDate As Date, inputFolderPath As String, usePriorAcctNumbers As Boolean, description As String)
        ' The table is created once per call and shared by every batch in the loop. Rows are
        ' cleared at the start of each batch, so each import call and each success count sees only
        ' the rows added for that batch.
        Dim lockboxRecords As New Integrations.Banking.LockboxDataTable

        ' Checked before any database or API work, so a zero or negative ID fails at once and no
        ' download is attempted.
        If bankId <= 0 Then Throw New ArgumentException("Bank ID must be greater than zero.")

        Try
            AddLog($"Downloading bank batches for {batchDate}.")
            ' Any exception here is wrapped with the bank and date and rethrown, so no batch is
            ' posted when the download fails; the inner exception keeps the original cause.
            DownloadBankBatches(bankId, batchDate, usePriorAcctNumbers)
        Catch ex As Exception
            Throw New Exception($"Error downloading bank batches for bank ID: {bankId} and batch date: {batchDate}", ex)
        End Try

        AddLog("Getting unprocessed bank batches.")
        Dim bankBatches As New List(Of Common_Objects.BankBatch)
        Try
            ' On failure the error is only logged and bankBatches keeps the empty list created
            ' above, so the loop body never runs.
            bankBatches = GetUnprocessedBankBatches(bankId)
        Catch ex As Exception
            AddLog(FormatErrorMessage(ex, 1))
        End Try

        Dim msg As String = ""
        ' One Data object serves every batch: record saves, partner lookup, alerts, report counts
        ' and the batch save all go through d.
        Using d As New Data(mCNString, mWSURL, mCNType)
            For Each bb As Common_Objects.BankBatch In bankBatches
                lockboxRecords.Clear()
                Dim llr As New List(Of Common_Objects.LockboxRecord)
                AddLog($"Loading lockbox records for {bb.BankBatchID} from bank ID {bb.BankID}.")
                ' The list created on the previous line is replaced by what LoadLockboxRecords
                ' returns for this batch.
                llr = LoadLockboxRecords(bb.BankBatchID, bankId)

                Dim notMatched As Integer = 0
                ' Stays at zero unless assigned; the import failure branch sets it to zero, and
                ' the rebuild test further down checks whether it is positive.
                Dim processingStatusID As Integer

                For Each lr In llr


                    ' Starts at zero for each record; its value is copied to the record only when
                    ' IsRecordAlreadyPosted returns True.
                    Dim lastARTransactionID As Integer = 0
                    ' When the external ID is reported as already posted, the record takes the AR
                    ' transaction ID found for it and is marked posted before it is saved.
                    If IsRecordAlreadyPosted(lr.ExternalID, lastARTransactionID, d, msg) Then lr.ARTransactionID = lastARTransactionID : lr.Posted = True

                    ' Counted for every record, posted or not, so the unmatched figure in the
                    ' success alert can include records that were never added to the import table.
                    If Not lr.Matched Then notMatched += 1

                    Try
                        Dim errorMessage As String = ""
                        ' A save failure, whether thrown or reported through errorMessage, is only
                        ' logged; the record still goes on to the import decision below.
                        lr.Save(d, errorMessage)
                        If Not String.IsNullOrEmpty(errorMessage) Then
                            Throw New Exception(errorMessage)
                        End If
                    Catch ex As Exception
                        AddLog(FormatErrorMessage(ex, 1))
                    End Try

                    ' Only records that are neither posted nor flagged DoNotProcess become import
                    ' rows, and the row count of lockboxRecords is the number the success alert
                    ' reports as posted.
                    If Not lr.Posted And Not lr.DoNotProcess Then


                        Dim nr As DataRow = lockboxRecords.NewRow

                        nr.Item("CreditAmount") = lr.ItemAmount
                        nr.Item("RefNumber") = lr.RefNumber
                        nr.Item("Unit Account Number") = lr.UnitAccountNumber
                        nr.Item("Posting Code ID") = lr.BankAccountNumber
                        nr.Item("LockboxCheckID") = lNull(lr.LockboxID)
                        nr.Item("LockboxCheckType") = lr.BankDataType
                        nr.Item("Grouped") = False
                        nr.Item("AccountNumber") = lr.UnitAccountID    '(Unit Account ID)
                        nr.Item("PostingDate") = lr.PostingDate
                        nr.Item("Description") = lr.Description
                        nr.Item("PostingCode") = lr.PostingCodeID
                        nr.Item("GroupID") = lr.GroupID
                        nr.Item("ClientID") = lr.ClientID
                        nr.Item("Client") = lr.ClientName
                        nr.Item("TAcctID") = lr.TAcctID
                        nr.Item("DisplayName") = lr.DisplayName
                        nr.Item("RecordID") = lr.RecordID    '(LockboxID)

                        lockboxRecords.Rows.Add(nr)
                        ' AcceptChanges after each add leaves every row in the Unchanged state
                        ' rather than Added before the table is handed to the import routine.
                        lockboxRecords.AcceptChanges()
                    Else
                        lr.Posted = True
                    End If

                Next

                ' POCID comes from WriteUsedLockbox and lockboxID is passed as the import's
                ' NewReportID argument. Both stay zero if the try block fails before they are set,
                ' and both are passed on to the alerts.
                Dim POCID As Integer = 0
                Dim lockboxID As Integer = 0
                Dim lockboxFailed As Boolean = False

                Try
                    Dim bankIntegrationPartner As BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(bankId, d, Nothing)
                    ' Called with the partner's company name, the fixed value 999 and the batch
                    ' ID. Its result is the lockbox file ID given to CreateLockboxFile and to each
                    ' alert for this batch.
                    POCID = WriteUsedLockbox(bankIntegrationPartner.CompanyName, 999, bb.BankBatchID)

                    Dim au As New ARAutomation(gUsr)
                    Dim i As Integer = 0
                    Dim eMessage As String = ""

                    AddLog("Running Lockbox Import Process")

                    ' The partner's company name serves as the import definition name. Payment
                    ' applications are not run and the lockbox file ID is passed as zero. The
                    ' variables i and lockboxID go in as TransCount and NewReportID and are used
                    ' afterwards for the file and the completion alert.
                    If au.RunLockboxImportProc(strImportDefinitionName:=bankIntegrationPartner.CompanyName,
                                                       dtInput:=lockboxRecords,
                                                       TransCount:=i,
                                                       OptionalDescription:=description,
                                                       cnString:=d.ConnectionString,
                                                       wsURLStr:=d.URL,
                                                       cnType:=d.ConnectionType,
                                                       bRunPaymentApplications:=False,
                                                       LockboxFileID:=0,
                                                       source:=Enums.LockboxSources.EFDirect,
                                                       NewReportID:=lockboxID,
                                                       bankBatchID:=bb.BankBatchID,
                                                       erMsg:=eMessage) Then

                        AddLog("RunLockboxImportProc completed without returning any errors.")

                        ' Runs only when the import reports success. It receives the same
                        ' ARAutomation instance, the transaction count, POCID, the input folder
                        ' and the rows that were imported.
                        CreateLockboxFile(ara:=au,
                                          bankId:=bb.BankID,
                                          tranCount:=i,
                                          lboxFileId:=POCID,
                                          folderPath:=inputFolderPath,
                                          lbTable:=lockboxRecords)

                    Else
                        '--This is so we can post again once the issue has been resolved.
                        bb.LockboxSuccess = False
                        processingStatusID = 0
                        AddLog("An error occurred during the lockbox import process (RunLockboxImportProc).")
                        AddLog(eMessage)
                        ' Rethrown so the catch below sets lockboxFailed and sends the failure
                        ' alert; the LockboxSuccess value finally saved for the batch is taken
                        ' from lockboxFailed.
                        Throw New Exception(eMessage)
                    End If
                Catch ex As Exception
                    ' Any exception in this block lands here, from the partner lookup,
                    ' WriteUsedLockbox, the import or file creation. It becomes a failure alert,
                    ' the alert's return value is not checked, and the loop continues.
                    lockboxFailed = True
                    SendAlert(Enums.AlertEventTypes.ARLockboxProcessingFailed,
                              $"Lockbox for this batch ({bb.BatchDate.ToShortDateString}) failed for the following reason:  {ex.Message}",
                              POCID,
                              0,
                              Enums.AlertSourceTypes.AutomatedBankingIntegration,
                              d.ConnectionString,
                              d.URL,
                              d.ConnectionType,
                              ex.Message,
                              mlogPath,
                              False)
                End Try

                ' The choice of alert depends on how many records were loaded, not how many rows
                ' were imported. A batch whose records were all already posted therefore gets a
                ' success alert reporting 0 records posted.
                If llr.Count = 0 Then
                    msg = ""
                    ' msg receives the alert's error text; if SendAlert returns False the text is
                    ' logged and thrown, ending the call for all remaining batches.
                    If Not SendAlert(Enums.AlertEventTypes.ARLockboxProcessingNoRecords,
                                     $"This batch ({bb.BatchDate.ToShortDateString}) had no lockbox records to process.",
                                     POCID,
                                     0,
                                     Enums.AlertSourceTypes.AutomatedBankingIntegration,
                                     d.ConnectionString,
                                     d.URL,
                                     d.ConnectionType,
                                     msg,
                                     mlogPath,
                                     False) Then

                        AddLog(msg)
                        Throw New Exception(msg)
                    End If
                ElseIf llr.Count > 0 Then

                    Dim successMessage As String = ""
                    successMessage = $"Processing Lockbox for this batch ({bb.BatchDate.ToShortDateString}) was successful "
                    ' With 3 import rows and 1 unmatched record, the message ends "(3 records
                    ' posted and 1 record was unmatched)."; with 1 row and none unmatched it ends
                    ' "(1 record posted)."
                    successMessage += $"({lockboxRecords.Rows.Count}" + IIf(lockboxRecords.Rows.Count = 1, " record", " records") + " posted"
                    If notMatched > 0 Then
                        successMessage += " and "
                        successMessage += notMatched.ToString
                        If notMatched = 1 Then
                            successMessage += " record was unmatched"
                        Else
                            successMessage += " records were unmatched"
                        End If
                    End If
                    successMessage += ")."

                    msg = ""
                    ' Unlike the failure and no-records alerts, this one carries lockboxID as its
                    ' report ID; a False result throws msg without logging it first.
                    If Not SendAlert(Enums.AlertEventTypes.ARLockboxProcessingCompleted,
                                     successMessage,
                                     POCID,
                                     lockboxID,
                                     Enums.AlertSourceTypes.AutomatedBankingIntegration,
                                     d.ConnectionString,
                                     d.URL,
                                     d.ConnectionType,
                                     msg,
                                     mlogPath,
                                     False) Then

                        Throw New Exception(msg)
                    End If
                End If

                ' Batches without a positive ID skip the rebuild check. Otherwise three database
                ' counts for the batch decide whether its lockbox reports are rebuilt.
                If bb.BankBatchID > 0 Then

                    Dim lbrCount As Integer = 0
                    Dim lrCount As Integer = 0
                    Dim nullDocCount As Integer = 0

                    lbrCount = GetLockboxReportCount(bb.BankBatchID, d)
                    lrCount = GetLockboxRecordCount(bb.BankBatchID, d)
                    nullDocCount = GetNullDocCount(bb.BankBatchID, d)

                    ' Any positive value is enough: zero reports and zero null documents but two
                    ' lockbox records still trigger the rebuild. A failed rebuild is logged and
                    ' thrown, which also skips saving this batch.
                    If processingStatusID > 0 Or lrCount > 0 Or lbrCount > 0 Or nullDocCount > 0 Then
                        Dim eMessage As String = ""
                        If Not RebuildLockboxReports(bb.BankBatchID, eMessage) Then
                            AddLog("Error rebuilding lockbox report.")
                            AddLog(eMessage)
                            Throw New Exception(eMessage)
                        End If
                    End If

                End If

                Dim bbErrorMessage As String = ""
                ' Set for every batch that reaches this point: True unless the import block
                ' failed. A save error is only logged.
                bb.LockboxSuccess = Not lockboxFailed
                bb.Save(d, bbErrorMessage)
                If Not String.IsNullOrEmpty(bbErrorMessage) Then AddLog(bbErrorMessage)

            Next
        End Using
    End Sub

    ''' <summary>
    ''' Fetches the batch for one date from the bank's API and stores it with its lockbox records,
    ''' unless BankBatchDownloadedSuccessfully returns True, in which case nothing is written.
    ''' Configuration gaps throw before any API call: no partner, an empty ClientId or ClientSecret,
    ''' or a partner for which GetIntegratedBank returns Nothing.
    ''' </summary>
    Private Sub DownloadBankBatches(bankId As Integer, batchDate As Date, usePriorAcctNumbers As Boolean)

        Using d As New Data(mCNString, mWSURL, mCNType)
            Dim bankIntegrationPartner As BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(bankId, d, Nothing)

            If bankIntegrationPartner Is Nothing Then
                Throw New ArgumentException($"Unable to load integration partner info for the bank with the specified ID ({bankId}).")
            End If

            If String.IsNullOrEmpty(bankIntegrationPartner.ClientId) Then
                Throw New Configuration.ConfigurationErrorsException("Unable to download bank batches because the AppID is missing.")
            End If
            If String.IsNullOrEmpty(bankIntegrationPartner.ClientSecret) Then
                Throw New Configuration.ConfigurationErrorsException("Unable to download bank batches because the Client Secret is missing.")
            End If

            Dim integratedBank As IIntegratedBank
            Try
                integratedBank = GetIntegratedBank(bankIntegrationPartner)
            Catch ex As Exception
                ' Construction errors are wrapped as a DataException; a Nothing result is checked
                ' separately below.
                Throw New DataException("Error loading integration partner from Caliber.", ex)
            End Try
            If integratedBank Is Nothing Then
                Throw New NotImplementedException("Bank does not implement IIntegratedBank.")
            End If

            Dim bankBatch As Integrations.Banking.BankBatch
            Try
                bankBatch = integratedBank.GetBankBatch(customerId:=bankIntegrationPartner.CustomerId, batchDate:=batchDate, bankId:=bankId)
            Catch ex As Exception
                Throw New Exception("Error getting bank batches from the bank's API.", ex)
            End Try

            ' The API result is normalized before saving. The bank ID comes from the argument,
            ' AttributeDataCount is the number of lockbox transactions received, and every other
            ' counter and flag starts at zero or False.
            bankBatch.BankId = bankId
            bankBatch.AttributeDataCount = bankBatch.LockboxTransactions.Count
            bankBatch.CheckCount = 0
            bankBatch.LockboxCheckCount = 0
            bankBatch.PaymentCount = 0
            bankBatch.StatementAlertSent = False
            bankBatch.StatementCount = 0
            bankBatch.Success = False
            bankBatch.TransactionCount = 0
            bankBatch.TransactionSuccess = False

            If Not BankBatchDownloadedSuccessfully(bankBatch) Then

                ' The first save, with Success False, writes the header and fills bankBatch.Id
                ' from the output parameter, which every record below takes as its BatchId. If a
                ' record save throws, the header stays stored with Success False.
                SaveBankBatch(bankBatch)

                For Each lockboxRecord As Integrations.Banking.LockboxRecord In bankBatch.LockboxTransactions
                    '   Match with AR
                    Dim lbInfo As Common_Objects.LockboxRecord
                    ' Looks up account data by unit account number and lockbox code. A Nothing
                    ' result leaves the record unmatched, keeping the unit account, description
                    ' and posting code it came with.
                    lbInfo = GetLockboxExtraData(lockboxRecord.UnitAccountNumber, usePriorAcctNumbers, lockboxRecord.LockboxCode, "")
                    If lbInfo IsNot Nothing Then
                        lockboxRecord.UnitAccountId = lbInfo.UnitAccountID
                        lockboxRecord.Description = lbInfo.Description
                        lockboxRecord.PostingCodeId = lbInfo.PostingCodeID
                        lockboxRecord.Matched = True
                    End If
                    lockboxRecord.BatchId = bankBatch.Id
                    lockboxRecord.BankBatchId = bankBatch.BankBatchId
                    Try
                        ' A failed account number lookup is logged, and the record is still saved
                        ' with whatever BankAccountNumber it already had.
                        lockboxRecord.BankAccountNumber = GetBankAccountNumber(lockboxRecord.LockboxCode, d)
                    Catch ex As Exception
                        AddLog(FormatErrorMessage(ex, 1))
                    End Try
                    SaveLockboxRecord(lockboxRecord)
                Next

                ' The second save passes the Id obtained by the first, now with Success True, and
                ' happens only after every record has been saved.
                bankBatch.Success = True
                SaveBankBatch(bankBatch)

            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns bank IDs from GetIntegratedBanks. None keeps every row; any other member keeps only
    ''' rows whose UseAdvancedIntegration equals the member's integer value. A stored procedure
    ''' failure throws with its message.
    ''' </summary>
    Private Function GetBankIDs(integratedBank As Enums.AdvancedIntegrationBanks) As List(Of Integer)
        Dim ds As New DataSet
        Dim eMessage As String = ""
        Dim result As New List(Of Integer)
        Using d As New Data(mCNString, mWSURL, mCNType)

            If Not d.ExecuteSPFill("[GetIntegratedBanks]", "banks", ds, eMessage) Then
                Throw New Exception(eMessage)
            End If
        End Using
        Dim rows() As DataRow
        If integratedBank = Enums.AdvancedIntegrationBanks.None Then
            rows = ds.Tables("banks").Select()
        Else
            ' For a member whose value is 1, the filter string is "UseAdvancedIntegration = 1".
            rows = ds.Tables("banks").Select("UseAdvancedIntegration = " & CInt(integratedBank))
        End If

        For Each row As DataRow In rows
            result.Add(CInt(row("BankID")))
        Next

        Return result
    End Function

    Private Sub SaveLockboxRecord(lbr As Integrations.Banking.LockboxRecord)
        Dim paramList As New ArrayList
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.RecordId, "@RecordID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.BatchId, "@BatchID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.BankBatchId, "@BankBatchID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.BigInt, lbr.ParentId, "@ParentID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.UnitAccountId, "@UnitAccountID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, lbr.ItemAmount, "@ItemAmount", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, lbr.PostingDate, "@PostingDate", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, lbr.Description, "@Description", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, lbr.RefNumber, "@RefNumber", ParameterDirection.Input, 50))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.PostingCodeId, "@PostingCodeID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.ARTransactionId, "@ARTransactionID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, lbr.Matched, "@Matched", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, lbr.Posted, "@Posted", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, lbr.DoNotProcess, "@DoNotProcess", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, lbr.Source, "@Source", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, lbr.ExtraData, "@ExtraData", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.BigInt, lbr.ExternalId, "@ExternalID", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.BigInt, lbr.BankPrimaryKey, "@BankPrimaryKey", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(lbr.BankDataType), "@BankDataType", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, lbr.BankDataSource, "@BankDataSource", ParameterDirection.Input, 50))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, lbr.MatchType, "@MatchType", ParameterDirection.Input, 50))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.BigInt, lbr.BankAccountNumber, "@BankAccountNumber", ParameterDirection.Input))
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, lbr.ErrorMessage, "@ErrorMessage", ParameterDirection.Input))
        ' With no current user the save is attributed to user ID -1.
        If gUsr Is Nothing Then
            paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, -1, "@UserID", ParameterDirection.Input))
        Else
            paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        End If
        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Dim eMessage As String = ""
        Using d As New Data(mCNString, mWSURL, mCNType)
            If Not d.ExecuteSP("SaveLockboxRecord", paramList.ToArray(GetType(OleDb.OleDbParameter)), eMessage) Then
                Throw New Exception(eMessage)
            End If
            ' Index 24 is @NewID only while exactly 24 parameters precede it; adding or removing
            ' one above means changing this index.
            Dim param As OleDb.OleDbParameter = paramList(24)
            If param.Value IsNot Nothing Then
                lbr.RecordId = Convert.ToInt32(param.Value)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Saves a batch header through SaveBankBatch and writes the generated ID back into
    ''' bankBatch.Id. DownloadBankBatches calls it twice per download, first with Success False and
    ''' then with Success True and the Id from the first call.
    ''' </summary>
    Private Sub SaveBankBatch(bankBatch As Integrations.Banking.BankBatch)
        Dim paramList As ArrayList = New ArrayList() From {
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.Id, "@ID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.BankBatchId, "@BankBatchID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Date, bankBatch.BatchDate, "@BatchDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.BankId, "@BankID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, bankBatch.Success, "@Success", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.AttributeDataCount, "@AttributeDataCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.TransactionCount, "@TransactionCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.LockboxCheckCount, "@LockboxCheckCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.CheckCount, "@CheckCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.PaymentCount, "@PaymentCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.StatementCount, "@StatementCount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, bankBatch.LockboxSuccess, "@LockboxSuccess", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, bankBatch.TransactionSuccess, "@TransactionSuccess", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Boolean, bankBatch.StatementAlertSent, "@StatementAlertSent", ParameterDirection.Input),
            BuildParam.BuildParam(OleDb.OleDbType.Integer, bankBatch.Source, "@Source", ParameterDirection.Input)
        }

        ' As in SaveLockboxRecord, the save is attributed to user ID -1 when there is no current
        ' user.
        If gUsr Is Nothing Then
            paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, -1, "@UserID", ParameterDirection.Input))
        Else
            paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        End If

        paramList.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Using d As New Data(mCNString, mWSURL, mCNType)
            Dim eMessage As String = ""

            If Not d.ExecuteSP("SaveBankBatch", paramList.ToArray(GetType(OleDb.OleDbParameter)), eMessage) Then
                Throw New Exception(eMessage)
            End If

            ' The initializer holds 15 parameters and @UserID is the 16th, so @NewID sits at index
            ' 16; this index must move if the list changes.
            Dim param As OleDb.OleDbParameter = paramList(16)
            If param.Value IsNot Nothing Then
                bankBatch.Id = Convert.ToInt32(param.Value)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Maps the partner's IntegrationPartnerID to an API client built from its base URL, client ID
    ''' and secret. Only the value 2 is handled; any other ID yields Nothing, which
    ''' DownloadBankBatches turns into a NotImplementedException.
    ''' </summary>
    Private Function GetIntegratedBank(bankIntegrationPartner As BankIntegrationPartner) As IIntegratedBank
        Dim result As IIntegratedBank

        Select Case bankIntegrationPartner.IntegrationPartnerID
            Case 2
                result = New LanbeDex.MutualPay(bankIntegrationPartner.BaseUrl, bankIntegrationPartner.ClientId, bankIntegrationPartner.ClientSecret)
            Case Else
                result = Nothing
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Returns the lockbox codes configured for one integration partner, skipping rows whose code
    ''' is null; a stored procedure failure throws with its message.
    ''' </summary>
    Private Function GetLockboxCodes(integrationPartnerId As Integer) As List(Of String)
        Dim result As New List(Of String)
        Dim ds As New DataSet
        Dim eMessage As String = ""
        Dim paramList(0) As OleDb.OleDbParameter
        paramList(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, integrationPartnerId, "@in_IntegrationPartnerID", ParameterDirection.Input)
        Using d As New Data(mCNString, mWSURL, mCNType)
            If d.ExecuteSPFill("LoadLockboxCodesForIntegratedBank", paramList, "LB", ds, eMessage) Then
                For Each row As DataRow In ds.Tables("LB").Rows
                    If Not IsDBNull(row("LockboxCode")) Then
                        result.Add(CStr(row("LockboxCode")))
                    End If
                Next
            Else
                Throw New Exception(eMessage)
            End If
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Wraps each row returned by LoadUnprocessedLockboxBankBatchesByBankID for one bank in a
    ''' Common_Objects.BankBatch. A failed fill throws, which ProcessLockboxByBank logs rather than
    ''' rethrows.
    ''' </summary>
    Private Function GetUnprocessedBankBatches(bankId As Integer) As List(Of Common_Objects.BankBatch)
        Dim eMessage As String = ""
        Dim result As New List(Of Common_Objects.BankBatch)
        Dim ds As New DataSet
        Dim paramList(0) As OleDb.OleDbParameter
        paramList(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, bankId, "@in_BankID", ParameterDirection.Input)
        Using d As New Data(mCNString, mWSURL, mCNType)
            If Not d.ExecuteSPFill("[LoadUnprocessedLockboxBankBatchesByBankID]", paramList, "BB", ds, eMessage) Then
                Throw New Exception(eMessage)
            End If
        End Using

        For Each row As DataRow In ds.Tables("BB").Rows
            result.Add(New Common_Objects.BankBatch(row, 0))
        Next

        Return result
    End Function

End Class
