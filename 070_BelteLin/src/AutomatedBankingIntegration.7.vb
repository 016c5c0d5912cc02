' Resolves lockbox transactions to bank account numbers, unit accounts, posted records and per-day
' batches. Most lookups share one pattern: a DataSet field caches rows from a stored procedure, is
' filtered with DataTable.Select by key, and on a miss is reloaded or extended and then searched
' again. Bank IDs, posted records and lockbox records are merged into their caches, so rows for
' earlier keys remain, while the extra-data cache is cleared on each load and holds one
' association at a time. FindMatchingAccountELMENIA needs the extra-data and T-account caches, and
' loads them itself before matching. The Service Fees region builds one batch per day from the
' lockbox API and sorts each transaction into accepted, failed or dropped.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Math
Imports System.Text.RegularExpressions
Imports AlmeVo

#End Region


Partial Public Class AutomatedBankingIntegration
    Implements IDisposable


#Region " Member Variables "

#End Region

#Region " ELMENIA "

    ''' <summary>
    ''' Looks up the BankAccountNumber for the transaction's AssociationID in the mDSBankIDS cache.
    ''' On a cache miss it reloads rows for that code once and retries. Because the return type is
    ''' Long, both Return Nothing and an unmatched row give 0, so 0 means either a load failure
    ''' (eMsg set) or no matching row.
    ''' </summary>
    Private Function GetBankAccountNumberFromELMENIALockboxTransaction(ByVal lboxTrans As ZalnoTia.LockboxDocumentTransaction, ByVal ldt As CaliberData.Data, ByRef eMsg As String) As Long

        ' The first call fills the cache for this lockbox code; later calls rely on the merge in
        ' ELMENIALoadBankIDs to add other codes.
        If mDSBankIDS Is Nothing AndAlso Not ELMENIALoadBankIDs(lboxTrans.AssociationID, ldt, eMsg) Then
            Return Nothing
        End If

        Dim acctnum As Long = Nothing
        Dim row As DataRow = Nothing
        ' Only the first matching row is used, even when the code matches several rows.
        For Each r As DataRow In mDSBankIDS.Tables("IDS").Select("LockboxCode = " & xNullFunctions.sNull(lboxTrans.AssociationID, 1))
            row = r
            Exit For
        Next

        If row Is Nothing Then

            ' The reload merges the fresh rows into the existing table and does not replace it.
            If Not ELMENIALoadBankIDs(lboxTrans.AssociationID, ldt, eMsg) Then
                Return Nothing
            End If

            'added this code because the BAI BankAccountNumber was added to the bankIDs table 
            '  But not populated into the previously existing records. By adding this and then 
            '  running the SQL code to update the records, we don't have to wait as long for 
            '  the cache to get cleared.
            For Each r As DataRow In mDSBankIDS.Tables("IDS").Select("LockboxCode = " & xNullFunctions.sNull(lboxTrans.AssociationID, 1))
                row = r
                Exit For
            Next
        End If

        If Not row Is Nothing Then
            ' The value is only read when a row was found, so a code with no row returns 0.
            acctnum = xNullFunctions.lNull(row("BankAccountNumber"))
        End If

        Return acctnum

    End Function


    ''' <summary>
    ''' Runs the bank-ID procedure for one lockbox code and stores the result table as "IDS". The
    ''' first load copies the table into a new cache DataSet, and later loads merge into it, so
    ''' earlier codes stay cached. On failure it returns False with the message in ermsg and leaves
    ''' the cache as it was.
    ''' </summary>
    Private Function ELMENIALoadBankIDs(ByVal associd As String, ByVal ldt As CaliberData.Data, ByRef ermsg As String) As Boolean

        Dim oPList As New ArrayList
        oPList.Add(BuildParam.BuildParam(OleDbType.VarChar, associd, "@LockboxCode", ParameterDirection.Input, 255))
        ' The ArrayList is turned into the typed OleDbParameter array that ExecuteSPFill takes;
        ' the other loaders build their parameters the same way.
        Dim oParams() As OleDbParameter = CType(oPList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        Dim ds As New DataSet
        If Not ldt.ExecuteSPFill("[ABI_GetELMENIABankIDsFromLockboxCode]", oParams, "IDS", ds, ermsg) Then
            Return False
        End If

        If mDSBankIDS Is Nothing Then
            mDSBankIDS = New DataSet
            mDSBankIDS.Tables.Add(ds.Tables("IDS").Copy)
        Else
            mDSBankIDS.Tables("IDS").Merge(ds.Tables("IDS").Copy)
        End If

        Return True

    End Function

    ''' <summary>
    ''' This function takes an ELMENIA Lockbox Transaction and matches the MemberID to the unit ID.
    ''' </summary>
    ''' <param name="lr">The matching lockbox record</param>
    ''' <param name="lboxTrans">The lockbox transaction we need to find a match for.</param>
    ''' <param name="elmeniaAllowPriorAccountNumbers"> </param>
    ''' <param name="elmeniaUseSpecifiedPostingDate"> </param>
    ''' <param name="elmeniaSpecifiedPostingDate"> </param>
    ''' <param name="elmeniaDescription"> </param>
    ''' <param name="ldt">The data connection </param>
    ''' <param name="eMsg">The Error Message if there is one </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindMatchingAccountELMENIA(ByRef lr As Common_Objects.LockboxRecord, ByVal lboxTrans As ZalnoTia.LockboxDocumentTransaction, ByVal elmeniaAllowPriorAccountNumbers As Boolean, ByVal elmeniaUseSpecifiedPostingDate As Boolean, ByVal elmeniaSpecifiedPostingDate As DateTime, ByVal elmeniaDescription As String, ByRef ldt As CaliberData.Data, ByRef eMsg As String) As Boolean
        ' Any exception is caught below and returned as False with its message. True only means
        ' the lookup ran, and the outcome is written to lr.Matched.
        Try
            ' LoadExtraDataDS replaces the whole cache, so it only ever holds rows for the last
            ' association loaded.
            If mDSLBExtraData Is Nothing Then
                If Not LoadExtraDataDS(xNullFunctions.sNull(lboxTrans.AssociationID), ldt, eMsg) Then
                    Return False
                End If
            End If

            ' T accounts are loaded once and shared by every later call.
            If mDSTAccts Is Nothing Then
                If Not LoadTAccts(ldt, eMsg) Then
                    Return False
                End If
            End If

            ' Reloads when the cached rows belong to another association, for example when
            ' consecutive transactions alternate between lockbox codes.
            If CBool(mDSLBExtraData.Tables("ED").Select("AssociationID = " & xNullFunctions.sNull(lboxTrans.AssociationID, 1)).Count = 0) Then
                If Not LoadExtraDataDS(xNullFunctions.sNull(lboxTrans.AssociationID), ldt, eMsg) Then
                    Return False
                End If
            End If

            Dim accountNumber As String = ""
            Dim tAccount As String = ""

            Dim tacctID As Integer = 0

            ' Keeps the untrimmed MemberID for the PriorAccountNumber fallback and the stored
            ' procedure below.
            Dim priorAccountNumber As String = lboxTrans.MemberID
            Dim trimmedMemberID As String = lboxTrans.MemberID
            ' Leading zeros are stripped only to measure the significant length. A significant
            ' length of 10 is split from the right-hand 10 characters, one of 9 takes the right-hand
            ' 9. An all-zero ID trims to an empty string and matches neither branch. Any other
            ' length leaves accountNumber empty.
            Do While trimmedMemberID.StartsWith("0")
                trimmedMemberID = trimmedMemberID.Substring(1)
            Loop
            If Len(trimmedMemberID) = 10 Then ' member ID + tAcctID

                ' Example: MemberID "0001234567893" trims to "1234567893" (10 characters), so
                ' accountNumber is "123456789" and tAccount is "3".
                accountNumber = Left(Right(lboxTrans.MemberID, 10), 9)
                tAccount = Right(lboxTrans.MemberID, 1)
                ' The loop keeps the tacctID of the last matching row. With no match tacctID stays
                ' 0, and the row's own TAcctID is used later.
                Dim tAcctRows() As DataRow = mDSTAccts.Tables("TA").Select("SystemTAcctID = " & xNullFunctions.sNull(tAccount, 1))
                For i As Integer = 0 To tAcctRows.Length - 1
                    tacctID = xNullFunctions.iNull(tAcctRows(i).Item("tacctID"))
                Next

            ElseIf Len(trimmedMemberID) = 9 Then

                ' Example: "0123456789" trims to 9 characters and gives accountNumber "123456789".
                accountNumber = Right(lboxTrans.MemberID, 9)

            End If

            Dim row2 As DataRow = Nothing

            ' First try: the cached extra data for this association with the derived account
            ' number. An empty accountNumber is still used in the filter.
            For Each r As DataRow In mDSLBExtraData.Tables("ED").Select("AssociationID = " & xNullFunctions.sNull(lboxTrans.AssociationID, 1) & " AND AccountNumber = " & xNullFunctions.sNull(accountNumber, 1))
                row2 = r
                Exit For
            Next

            If (row2 Is Nothing) And elmeniaAllowPriorAccountNumbers Then
                ' Fallback on the raw MemberID as a prior account number, tried only when the
                ' caller allows it.
                For Each r As DataRow In mDSLBExtraData.Tables("ED").Select("AssociationID = " & xNullFunctions.sNull(lboxTrans.AssociationID, 1) & " AND PriorAccountNumber = " & xNullFunctions.sNull(priorAccountNumber, 1))
                    row2 = r
                    Exit For
                Next
            End If

            If row2 Is Nothing Then

                ' Last resort: a database query using the raw MemberID, the allow flag and the
                ' association. A failed query leaves row2 empty, so the record ends unmatched
                ' while the function still returns True. eMsg may then hold the query's message.
                Dim ds As New DataSet
                eMsg = ""
                Dim qry As String = ""
                qry = "EXEC GetLockboxExtraData " & xNullFunctions.sNull(lboxTrans.MemberID, 1) & ", " & xNullFunctions.bNull(elmeniaAllowPriorAccountNumbers, 1) & ", " & xNullFunctions.sNull(lboxTrans.AssociationID, 1)
                If ldt.SelectFill(qry, "LB", ds, eMsg) Then
                    If ds.Tables("LB").Rows.Count > 0 Then
                        For Each r As DataRow In ds.Tables("LB").Rows
                            row2 = r
                            Exit For
                        Next
                    End If
                End If

            End If

            ' We matched the account number
            If row2 IsNot Nothing AndAlso xNullFunctions.iNull(row2("UnitAccountID"), 0) = 0 Then
                ' A row whose UnitAccountID resolves to 0 is discarded and counts as no match.
                row2 = Nothing
            End If
            If row2 IsNot Nothing Then
                lr.UnitAccountID = xNullFunctions.iNull(row2("UnitAccountID"))
                ' A non-empty caller description overrides the row's own description.
                lr.Description = IIf(elmeniaDescription = "", xNullFunctions.sNull(row2("Description")), elmeniaDescription)
                lr.PostingCodeID = xNullFunctions.iNull(row2("PostingCodeID"))
                lr.GroupID = xNullFunctions.iNull(row2("GroupID"))
                lr.ClientID = xNullFunctions.iNull(row2("ClientID"))
                lr.ClientName = xNullFunctions.sNull(row2("ClientName"))
                If tacctID <> 0 Then
                    ' A T account taken from the last digit of a 10-digit member ID takes
                    ' precedence over the row's TAcctID.
                    lr.TAcctID = tacctID
                Else
                    lr.TAcctID = xNullFunctions.iNull(row2("TAcctID"))
                End If
                lr.DisplayName = xNullFunctions.sNull(row2("DisplayName"))

                ' If we haven't stored a bank account number in the record add it now
                If row2.Table.Columns.Contains("BankAccountNumber") And lr.BankAccountNumber = 0 Then
                    ' Columns.Contains guards against result sets without this column, since
                    ' indexing a missing column throws. A nonzero number already on the record is
                    ' kept.
                    lr.BankAccountNumber = xNullFunctions.lNull(row2("BankAccountNumber"))
                End If
                lr.Matched = True
            Else
                lr.Matched = False
            End If
        Catch ex As Exception
            ' Fields already copied into lr before the exception stay set.
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Loads every extra-data row for one association into table "ED". On reload it clears all
    ''' cached tables before adding the new one, so lookups for other associations miss afterward. A
    ''' failed call returns before the cache is touched.
    ''' </summary>
    Private Function LoadExtraDataDS(ByVal associd As String, ByVal ldt As CaliberData.Data, ByRef ermsg As String) As Boolean

        Dim oPList As New ArrayList
        oPList.Add(BuildParam.BuildParam(OleDbType.VarChar, associd, "@AssociationID", ParameterDirection.Input, 255))
        Dim oParams() As OleDbParameter = CType(oPList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        Dim ds As New DataSet
        If Not ldt.ExecuteSPFill("[ABI_GetLockboxExtraDataByAssociation]", oParams, "ED", ds, ermsg) Then
            Return False
        End If

        If mDSLBExtraData Is Nothing Then
            mDSLBExtraData = New DataSet
        Else
            mDSLBExtraData.Tables.Clear()
            ' Reclaim some memory
            GCwrap.Collect()
        End If
        mDSLBExtraData.Tables.Add(ds.Tables("ED").Copy)

        Return True

    End Function

    ''' <summary>
    ''' Loads the full transaction-account table as "TA" with no parameters. The field is replaced
    ''' with a new DataSet before the call, so it is never Nothing afterward, even if the fill
    ''' fails.
    ''' </summary>
    Private Function LoadTAccts(ByVal ldt As CaliberData.Data, ByRef ermsg As String) As Boolean

        mDSTAccts = New DataSet
        If Not ldt.ExecuteSPFill("[ABI_LoadTransactionAccounts]", "TA", mDSTAccts, ermsg) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Sets artID to the ARTransactionID of the first cached posted record with this ExternalID.
    ''' artID is left unchanged when none is found, so the caller's initial value is the "not
    ''' posted" answer. The return value only reports whether the lookup itself succeeded.
    ''' </summary>
    Private Function IsELMENIARecordAlreadyPosted(ByVal bankbatchid As Long, ByVal externalID As Integer, ByRef artID As Integer, ByVal ldt As CaliberData.Data, ByRef erMsg As String) As Boolean

        Try

            If mDSLockboxRecords Is Nothing Then
                If Not LoadRecordsPostedDS(bankbatchid, ldt, erMsg) Then
                    Return False
                End If
            End If

            Dim row As DataRow = Nothing
            For Each r As DataRow In mDSLockboxRecords.Tables("LR").Select("ExternalID = " & externalID)
                row = r
                Exit For
            Next

            ' Reloads only when the cache has no rows for this bank batch. Example: if batch 500
            ' is already cached and ExternalID 42 is absent, 42 is treated as not posted without
            ' another database call.
            If row Is Nothing Then
                If CBool(mDSLockboxRecords.Tables("LR").Select("BankBatchID = " & xNullFunctions.lNull(bankbatchid)).Count = 0) Then
                    If Not LoadRecordsPostedDS(bankbatchid, ldt, erMsg) Then
                        Return False
                    End If
                    For Each r As DataRow In mDSLockboxRecords.Tables("LR").Select("ExternalID = " & externalID)
                        row = r
                        Exit For
                    Next
                End If
            End If

            If Not row Is Nothing Then
                artID = xNullFunctions.iNull(row("ARTransactionID"))
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Loads the posted lockbox records for one bank batch into "LR". It merges them into
    ''' mDSLockboxRecords after the first load, so several batches can be cached together.
    ''' </summary>
    Private Function LoadRecordsPostedDS(ByVal bankbatchid As Long, ByVal ldt As CaliberData.Data, ByRef ermsg As String) As Boolean

        Dim oPList As New ArrayList
        oPList.Add(BuildParam.BuildParam(OleDbType.BigInt, bankbatchid, "@BankBatchID", ParameterDirection.Input, 0))
        Dim oParams() As OleDbParameter = CType(oPList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        Dim ds As New DataSet
        If Not ldt.ExecuteSPFill("[ABI_GetLockboxRecordPosted]", oParams, "LR", ds, ermsg) Then
            Return False
        End If

        If mDSLockboxRecords Is Nothing Then
            mDSLockboxRecords = New DataSet
            mDSLockboxRecords.Tables.Add(ds.Tables("LR").Copy)
        Else
            mDSLockboxRecords.Tables("LR").Merge(ds.Tables("LR").Copy)
        End If

        Return True

    End Function


    ''' <summary>
    ''' Uses the same cache pattern over mLockboxRecords, keyed by bank batch and bank. It returns
    ''' Nothing when no row has this ExternalID. The results of LoadLockboxDBRecords are not checked
    ''' here.
    ''' </summary>
    Private Function GetLockboxRecord(ByVal externalID As Long, ByRef ldt As CaliberData.Data, ByVal postingdate As DateTime, ByVal bankid As Integer, ByVal bankbatchid As Long) As Common_Objects.LockboxRecord

        If mLockboxRecords Is Nothing Then
            LoadLockboxDBRecords(bankbatchid, bankid, ldt)
        End If

        Dim row As DataRow = Nothing
        For Each r As DataRow In mLockboxRecords.Tables("LR").Select("ExternalID = " & externalID)
            row = r
            Exit For
        Next

        If row Is Nothing Then
            ' A reload happens only when the batch is absent from the cache, but the search is
            ' repeated either way.
            If CBool(mLockboxRecords.Tables("LR").Select("BankBatchID = " & xNullFunctions.lNull(bankbatchid, 1)).Count = 0) Then
                LoadLockboxDBRecords(bankbatchid, bankid, ldt)
            End If
            For Each r As DataRow In mLockboxRecords.Tables("LR").Select("ExternalID = " & externalID)
                row = r
                Exit For
            Next
        End If

        Dim ds As New DataSet
        Dim lr As Common_Objects.LockboxRecord = Nothing
        If Not row Is Nothing Then
            ' The two repairs below cannot both run, because the first sets Posted to True before
            ' the second test. Each repair saves the record through ldt.
            lr = New Common_Objects.LockboxRecord(row)

            ' Sometimes we match a record but can't move it so we must set 
            '  posted to true in order to see it improperly moved.
            If (lr.ARTransactionID <> 0 And lr.Posted = False And lr.Matched = True) Then
                lr.Posted = True
                lr.Save(ldt, "")
            End If
            ' Reverse of the previous: If we matched and moved but didn't 
            ' set the posted and matched flags then fix it here.
            If (lr.ARTransactionID <> 0 And lr.Posted = False And lr.Matched = False) Then
                lr.Posted = True
                lr.Matched = True
                lr.Save(ldt, "")
            End If
        End If

        Return lr

    End Function


    ''' <summary>
    ''' Has no declared return type, so it returns Object (True or False). The error message stays
    ''' local, so callers cannot see why a load failed. Results for each batch are merged into
    ''' mLockboxRecords.
    ''' </summary>
    Private Function LoadLockboxDBRecords(ByVal bankbatchid As Long, ByVal bankid As Integer, ByVal ldt As CaliberData.Data)

        Dim oPList As New ArrayList
        oPList.Add(BuildParam.BuildParam(OleDbType.BigInt, bankbatchid, "@BankBatchID", ParameterDirection.Input, 0))
        oPList.Add(BuildParam.BuildParam(OleDbType.Integer, bankid, "@BankID", ParameterDirection.Input, 0))
        Dim oParams() As OleDbParameter = CType(oPList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        Dim ds As New DataSet
        Dim eMsg As String = ""
        If Not ldt.ExecuteSPFill("[ABI_LoadLockboxRecordsByBankBatchID]", oParams, "LR", ds, eMsg) Then
            Return False
        End If

        If mLockboxRecords Is Nothing Then
            mLockboxRecords = New DataSet
            mLockboxRecords.Tables.Add(ds.Tables("LR").Copy)
        Else
            mLockboxRecords.Tables("LR").Merge(ds.Tables("LR").Copy)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Skips the cache and loads one record by ExternalID directly. Query failure, an absent table
    ''' and an empty result all return Nothing.
    ''' </summary>
    Private Function GetLockboxRecord(ByVal externalID As Long, ByRef ldt As CaliberData.Data) As Common_Objects.LockboxRecord
        Dim eMsg As String = ""
        Dim ds As New DataSet
        Dim lr As Common_Objects.LockboxRecord = Nothing
        Dim sqlStr As String = ""
        sqlStr = "EXEC LoadLockboxRecord " & xNullFunctions.lNull(externalID, 1)
        If ldt.SelectFill(sqlStr, "LR", ds, eMsg) Then
            If Not ds.Tables("LR") Is Nothing AndAlso ds.Tables("LR").Rows.Count > 0 Then
                For Each r As DataRow In ds.Tables("LR").Rows
                    lr = New Common_Objects.LockboxRecord(r)
                    Exit For
                Next
            End If
        End If
        Return lr
    End Function

#End Region

#Region " Service Fees "

    Private Function GetBatches(ByVal talberoIntegration As QUAVENO.Integration, ByVal dHardDate As DateTime, ByRef eMsg As String) As List(Of TALBERO.DataVault.Sdk.Batch)
        Try
            ' On exception, Nothing is returned with the message in eMsg. A caller must check for
            ' Nothing before iterating.
            Return talberoIntegration.ListBatchSinceDate(dHardDate, eMsg)
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' This doesn't change from set to set and so we can make one call and filter 
    '''  the results from that call for each entry in our arrayList
    ''' </summary>
    ''' <param name="elmenia"></param>
    ''' <param name="bHardDate"></param>
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBatches(ByVal ChosenBankID As Integer, ByVal elmenia As ZalnoTia.AllianceAPI, ByVal bHardDate As DateTime, ByVal ldt As CaliberData.Data, ByRef eMsg As String) As List(Of ZalnoTia.Batch)

        Try
            Dim retList As New List(Of ZalnoTia.Batch)

            Dim MgmtCoID As String = ""
            Dim qry As String = ""
            ' The bank's MgmtCoID is required by the transaction call below. An empty value ends
            ' the method with Nothing and an explanatory eMsg.
            qry = "SELECT MgmtCoID FROM Banks WHERE BankID = " & xNullFunctions.iNull(ChosenBankID, 1)
            If Not ldt.SelectScalarString(qry, MgmtCoID, eMsg) Then
                Return Nothing
            End If
            If MgmtCoID = "" Then
                eMsg = "Management Company ID Is missing from the bank record."
                Return Nothing
            End If

            ' Builds one batch per day from the hard date up to yesterday. Example: a hard date
            ' three days before today gives i = 0, 1, 2. Today is not included, and a hard date of
            ' today or later gives no iterations and an empty list.
            For i As Integer = 0 To CInt(DateDiff(DateInterval.Day, CDate(bHardDate.ToShortDateString), Today) - 1)
                ' Create the batch object.
                Dim lboxBatch As New ZalnoTia.Batch()
                Dim lboxBatchOut As New ZalnoTia.Batch()

                ' Round-tripping through ToShortDateString drops the time, so every batch starts
                ' at midnight.
                lboxBatch.BatchDate = DateAdd(DateInterval.Day, i, CDate(bHardDate.ToShortDateString))
                ' BatchID is the date written as digits: year, two-digit month, two-digit day. For
                ' example, month 3 day 5 contributes 0305 after the year.
                lboxBatch.BatchID = CInt(lboxBatch.BatchDate.Year & Right("0" & lboxBatch.BatchDate.Month, 2) & Right("0" & lboxBatch.BatchDate.Day, 2))
                lboxBatch.BankID = ChosenBankID

                Dim batchStart As Date = lboxBatch.BatchDate
                ' The window ends at 23:59:59 on the same day.
                Dim batchEnd As Date = New DateTime(batchStart.Year, batchStart.Month, batchStart.Day, 23, 59, 59)

                ' If the fetch for a day fails, no batch is added for that day and the loop moves
                ' on to the next day.
                If elmenia.GetMemberLockboxTransactions(MgmtCoID, lboxBatchOut.LockboxRecords, eMsg, batchStart, batchEnd, "", "") Then
                    For Each lboxTrans As ZalnoTia.LockboxDocumentTransaction In lboxBatchOut.LockboxRecords
                        Dim BankID As Integer = GetBankIDFromELMENIALockboxTransaction(lboxTrans, ldt, eMsg)
                        If BankID = ChosenBankID Then
                            ' Accepted when the amount is positive, or when a non-check has a
                            ' member ID, provided it is not a coupon. Later branches work as
                            ' follows. Zero-amount checks fail. Coupons from either multiples
                            ' channel with an amount and a member ID are accepted. Because And
                            ' binds tighter than Or, any scanlinesingles record is dropped
                            ' silently. Records reaching the final Else get an error message but
                            ' join neither list.
                            If (lboxTrans.CheckAmount > 0 Or (lboxTrans.DocumentType.ToLower() <> "check" And lboxTrans.MemberID <> "")) And (lboxTrans.DocumentType.ToLower() <> "coupon") Then
                                ' Do the normal stuff
                                lboxBatch.LockboxRecords.Add(lboxTrans)
                            ElseIf (lboxTrans.DocumentType.ToLower() = "check") And (lboxTrans.CheckAmount = 0) Then
                                lboxTrans.ErrorMessage = "This transaction has a CheckAmount = 0.00."
                                ' Add to the failed list
                                lboxBatch.FailedLockboxRecords.Add(lboxTrans)
                            ElseIf (lboxTrans.DocumentType.ToLower() = "coupon") And (lboxTrans.DocumentChannel.ToLower() = "scanlinemultiples" Or lboxTrans.DocumentChannel.ToLower() = "noscanlinemultiples") And (lboxTrans.CheckAmount <> 0) And (lboxTrans.MemberID <> "") Then
                                ' Do the normal stuff , but this has a description of " : " + lboxTrans.DocumentType
                                lboxBatch.LockboxRecords.Add(lboxTrans)
                            ElseIf (lboxTrans.DocumentChannel.ToLower = "scanlinesingles") Or (lboxTrans.DocumentType.ToLower() = "check") And (lboxTrans.DocumentChannel.ToLower() = "scanlinemultiples" Or lboxTrans.DocumentChannel.ToLower() = "noscanlinemultiples") And (lboxTrans.CheckAmount <> 0) And (lboxTrans.MemberID = "") Then
                                ' Punt these and let the Ailiance folks deal with it.
                            Else
                                ' Missing Member ID and Channel<>scanlinesingles  - Really shouldn't happen
                                lboxTrans.ErrorMessage = "Unable to match: unknown issue."
                            End If
                        Else
                            ' Do NOT add to our list.
                            ' ONLY add to our list if the document is a check which is not found in the posting codes
                            If lboxTrans.DocumentType.ToLower() = "check" Then
                                ' A BankID of 0 means the lockbox code or account could not be
                                ' resolved to any bank.
                                If BankID = 0 Then
                                    Dim acctnum As String = ""
                                    Try
                                        ' Substring throws when MemberID is shorter than 9
                                        ' characters, so the whole ID is used instead. For
                                        ' example, "12345" stays "12345".
                                        acctnum = lboxTrans.MemberID.Substring(0, 9)
                                    Catch ex As Exception
                                        acctnum = lboxTrans.MemberID
                                    End Try
                                    lboxTrans.ErrorMessage = "Lockbox code: '" & lboxTrans.AssociationID & "' could not be found in any Posting Codes or the Account Number (" & acctnum & ") is invalid."
                                Else
                                    lboxTrans.ErrorMessage = "This transaction is for the wrong bank.  The BankID was " & BankID & " but it should have been " & ChosenBankID & "."
                                End If
                                ' Inside this branch the type is always "check". The message is
                                ' set in every case, but a scanlinemultiples check with an amount
                                ' and an empty member ID is not added to the failed list.
                                If Not ((((lboxTrans.DocumentType.ToLower() = "check" Or lboxTrans.DocumentType.ToLower() = "coupon") And lboxTrans.DocumentChannel.ToLower() = "scanlinemultiples") And (lboxTrans.CheckAmount <> 0) And (lboxTrans.MemberID = ""))) Then
                                    lboxBatch.FailedLockboxRecords.Add(lboxTrans)
                                End If
                            End If
                        End If
                    Next
                    ' The day's batch is added even when both of its lists are empty, so there is
                    ' one entry for each day whose fetch succeeded.
                    retList.Add(lboxBatch)
                End If
            Next
            Return retList

        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try

    End Function

#End Region

End Class
