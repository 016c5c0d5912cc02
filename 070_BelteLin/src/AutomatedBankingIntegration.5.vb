' Brings bank data from the Alliance API into Caliber along two paths: returned payments
' (chargebacks) and nightly account history. For each chargeback, PostChargebacks checks for an
' earlier posting, maps it to a lockbox AR transaction, stores any supporting PDF and raises an
' alert. RunAllianceNightlyTransactionProcessing drives the nightly path: for the matching bank it
' loads account numbers and fetches each day's history through GetTransactionWrapper. It stages
' each day with SaveELMENIANightlyTransaction, then reads the staged items back per account,
' builds an AutoRec with EvaluateAllianceAutoRecData and commits it. Results travel through
' Boolean returns, ByRef message strings and AddLog, using the connection fields, mlogPath and
' listELMENIABanks held on the class.
Imports CommonObjects
Imports CommonClasses
Imports Common_Objects
Imports CaliberData
Imports ZalnoTia
Imports Integrations.Banking.LockboxRecord
Imports System.Net
Imports System.Security.Cryptography
Imports AlmeVo
Imports AlmeVo.Enums
Imports Newtonsoft.Json
Imports LoggingService

Partial Public Class AutomatedBankingIntegration
	Implements IDisposable

    ''' <summary>
    ''' Fetches chargebacks for the given accounts and window, then handles each record on its own.
    ''' A failure on one record is logged and the loop moves to the next. Only a failed fetch or an
    ''' unsuccessful response ends the run early, and both raise a ChargebackProcessingFailure alert
    ''' with zero ids.
    ''' </summary>
    Public Sub PostChargebacks(elmenia As ZalnoTia.AllianceAPI, bankAcctNumbers() As Long, startDate As Date, endDate As Date, ldt As Data)
        Dim chargebacks As ZalnoTia.ChargebackResponse

        AddLog($"Checking for chargebacks between {startDate:yyyy-MM-dd hh:mm:ss} and {endDate:yyyy-MM-dd hh:mm:ss}")

        Try
            ' An exception here means nothing was fetched, so the alert below is the only trace
            ' and the method returns without touching any records.
            chargebacks = elmenia.GetChargebacks(startDate, endDate, bankAcctNumbers.ToArray, True)
        Catch ex As Exception
            AddLog(FormatErrorMessage(ex, 1))

            Globals.SendAlert(AlmeVo.Enums.AlertEventTypes.ChargebackProcessingFailure, ex.Message, 0, 0, AlmeVo.Enums.AlertSourceTypes.Alliance_ACH_API, ldt.ConnectionString, ldt.URL, ldt.ConnectionType, "", mlogPath, False)

            Exit Sub
        End Try

        If chargebacks.IsSuccessful Then
            Dim alertMessage As String
            Dim alertError As String
            Dim id As Integer

            ' An empty or missing list in a successful response is a normal outcome and raises no
            ' alert.
            If chargebacks.Chargebacks Is Nothing OrElse chargebacks.Chargebacks.Count = 0 Then
                AddLog($"No chargebacks exist between {startDate:yyyy-MM-dd hh:mm:ss} and {endDate:yyyy-MM-dd hh:mm:ss}")

                Exit Sub
            End If

            AddLog($"Posting {chargebacks.Chargebacks.Count} chargebacks.")

            For Each chargeback As ChargebackRecord In chargebacks.Chargebacks
                alertMessage = ""
                ' The alert text uses the raw bank values, so it stays readable even when the
                ' TransactionID is not numeric.
                alertError = $"A payment from unit account {chargeback.MemberID} for ${chargeback.Amount} was returned on {chargeback.ReturnDate}. The original transaction code from the bank is {chargeback.TransactionID}."

                ' A non-numeric TransactionID leaves id at 0. The duplicate check and the lockbox
                ' lookup below then run with 0 instead of skipping the record.
                If Not Integer.TryParse(chargeback.TransactionID, id) Then
                    AddLog($"TransactionID ({chargeback.TransactionID}) is not numeric.")

                    id = 0
                End If

                'Is this chargeback already in Caliber?
                Try
                    ' A record already found here is skipped without any alert. If the lookup
                    ' throws, the error is only logged and the chargeback is treated as new.
                    If CommonFunctions.GetDocuments(id, Enums.ObjectTypes.Chargeback, ldt).Count > 0 Then
                        AddLog($"Chargeback # {id} already posted in Caliber at an earlier date.")

                        Continue For
                    End If
                Catch ex As Exception
                    AddLog(FormatErrorMessage(ex, 1))
                End Try

                'Load the associated lockbox record to the chargeback.
                Try
                    ' When a lockbox record matches, id switches from the bank's transaction id to
                    ' the Caliber AR transaction id, and the alert below carries that id. With no
                    ' match, or if the lookup throws, the bank id stays.
                    Dim lr As Common_Objects.LockboxRecord = CommonFunctions.GetLockboxRecordByAllianceTransactionId(id, ldt)

                    If Not lr Is Nothing Then
                        id = lr.ARTransactionId
                    End If
                Catch ex As Exception
                    AddLog(FormatErrorMessage(ex, 1))
                End Try

                Dim doc As New CommonClasses.Document

                ' A document is created only when the bank sent supporting content. It is keyed by
                ' the bank's TransactionID string, not by the possibly remapped id.
                If Not chargeback.SupportingDoc Is Nothing Then
                    doc.ItemID = chargeback.TransactionID
                    doc.ItemType = Enums.ObjectTypes.Chargeback
                    doc.DocTitle = chargeback.NoticeType
                    doc.Extension = ".pdf"
                    ' A fresh GUID plus ".pdf" gives each stored file a unique name, even when the
                    ' same notice type arrives more than once.
                    doc.UniqueName = Guid.NewGuid.ToString
                    doc.UniqueName &= doc.Extension
                    doc.DocPath = ""
                    doc.AddedBy = ""
                    doc.UploadDate = Date.Now
                    doc.DisplayOrder = 0
                    doc.DisplayOnWeb = False
                    doc.Bin = chargeback.SupportingDoc
                    doc.CreatedBy = -1

                    'Insert the document.
                    Try
                        ' A failed save is logged but the alert is still sent, so the chargeback
                        ' is reported without its document.
                        CommonFunctions.SaveDocument(doc, ldt)
                    Catch ex As Exception
                        AddLog(FormatErrorMessage(ex, 1))
                    End Try
                End If

                ' SendAlert returns False when the alert could not be raised. The alert text is
                ' then written to the log so the chargeback is still recorded somewhere.
                If Not Globals.SendAlert(Enums.AlertEventTypes.ChargebackReceived, alertError, id, chargeback.TransactionID, Enums.AlertSourceTypes.Alliance_ACH_API, ldt.ConnectionString, ldt.URL, ldt.ConnectionType, alertMessage, mlogPath, False) Then
                    AddLog(alertError)
                    AddLog(alertMessage)
                End If
            Next
        Else
            Dim alertMessage As String
            Dim alertError As String

            alertMessage = ""
            ' This status-code text is what gets sent when the response carries no detailed
            ' errors.
            alertError = $"An error occurred during the call to the chargebacks endpoint. {chargebacks.StatusCode} - {chargebacks.StatusMessage}."

            AddLog(alertError)

            ' When detailed errors exist, every one is logged, but only the first replaces the
            ' alert text. For example, errors E1 and E2 produce log lines for both and an alert
            ' that mentions only E1.
            If Not chargebacks.Errors Is Nothing AndAlso chargebacks.Errors.Count > 0 Then
                alertError = ""

                For Each a As ErrorRecord In chargebacks.Errors
                    AddLog($"{a.Code} - {a.Message}")

                    If alertError = "" Then
                        alertError = $"An error occurred during the call to the chargebacks endpoint. {a.Code} - {a.Message}."
                    End If
                Next
            End If

            If Not Globals.SendAlert(Enums.AlertEventTypes.ChargebackProcessingFailure, alertError, 0, 0, Enums.AlertSourceTypes.Alliance_ACH_API, ldt.ConnectionString, ldt.URL, ldt.ConnectionType, alertMessage, mlogPath, False) Then
                AddLog(alertMessage)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the nightly import for one bank and returns False at the first hard failure, with
    ''' details in eMsg or the log. Work already saved or committed before that point is not undone
    ''' here.
    ''' </summary>
    Public Function RunAllianceNightlyTransactionProcessing(ByVal BankID As Integer, ByVal dHardDate As Date, ByVal iUserRefID As Integer, ConnectLiveUsername As String, ConnectLivePassword As String, ByRef eMsg As String) As Boolean
        Try
            Dim LDT As New CaliberData.Data(mCNString, mWSURL, mCNType)
            Dim invalidELMENIASettings As Integer = 0

            ' ValidateAABAPISettings reports two things: a False result for a missing management
            ' company key, and a count through invalidELMENIASettings. Either one stops the run
            ' before any API call.
            If Not ValidateAABAPISettings(invalidELMENIASettings, LDT) Then
                AddLog("The Alliance Management Company Key is missing.  This lockbox process cannot be run until these settings have been entered (Master Bank List).")

                Return False
            ElseIf invalidELMENIASettings > 0 Then
                ' IIf switches between singular and plural wording, so a count of 2 reads "2
                ' Western Alliance Bank (WAB)s do not have...".
                AddLog(invalidELMENIASettings & " Western Alliance Bank (WAB)" & IIf(invalidELMENIASettings = 1, " does ", "s do ") & " not have proper ConnectLive! API settings.")

                Return False
            End If

            ' Only the entries in listELMENIABanks whose BankID matches the argument are
            ' processed; every other entry is skipped.
            For Each oItem As AABAPISetting In listELMENIABanks
                If oItem.BankID <> BankID Then
                    Continue For
                End If

                'Get ELMENIA Bank Accounts for Import IDs from BankID
                Dim dsAccts As New DataSet
                Dim params() As OleDb.OleDbParameter = New ArrayList From {
                    BuildParam.BuildParam(OleDb.OleDbType.Integer, BankID, "@BankID")}.ToArray(GetType(OleDb.OleDbParameter))

                ' These account numbers are the ones sent to the API and used later to read back
                ' staged items. A failed fill ends the run with eMsg set by ExecuteSPFill.
                If Not LDT.ExecuteSPFill("ELMENIA_GetTPAccounts", params, "Accounts", dsAccts, eMsg) Then
                    Return False
                End If

                'Build a List of TPIDs from the ELMENIA Database:
                Dim tpAccounts As New List(Of Long)

                For Each drAcct As DataRow In dsAccts.Tables("Accounts").Rows
                    tpAccounts.Add(xNullFunctions.lNull(drAcct("BankAccountNumber")))
                Next

                ' The client is built from the bank entry's management company id and key plus the
                ' ConnectLive credentials passed in.
                Dim api As New ZalnoTia.AllianceAPI(oItem.MgmtCoId, oItem.ELMENIAMgmtCoAuthKey, ConnectLiveUsername, ConnectLivePassword)
                Dim baseUrl As String = ""
                Dim logMsg As String = ""

                ' A failure to read the setting aborts the run. An empty value is allowed and
                ' keeps the client's default BaseUrl.
                If Not LDT.GetSettingValue("Alliance.API.BaseUrl", baseUrl, logMsg) Then
                    AddLog("Error getting url for Western Alliance Bank's API from Caliber.")

                    Return False
                End If

                If Not String.IsNullOrEmpty(baseUrl) Then
                    api.BaseUrl = baseUrl
                End If

                'Can only retrieve 30 days. If the date is longer than 30 days, loop grabbing a range that is 30 (or less) and save transactions
                Dim transList As New List(Of AccountHistoryRecord)

                ' Requests go one day at a time. The upper bound is the larger of the day gap and
                ' 30, so a dHardDate 5 days before today runs i = 0 to 30, which is 31 single-day
                ' requests.
                For i As Integer = 0 To Math.Max(DateDiff(DateInterval.Day, dHardDate, Date.Today), 30)
                    Dim startDate As Date = dHardDate.AddDays(i)

                    AddLog($"Get daily transactions for {tpAccounts.Count} account(s) from Western Alliance for {startDate}.")

                    ' transList is replaced on every pass, so each day's records are saved inside
                    ' this pass before the next request.
                    transList = GetTransactionWrapper(api, tpAccounts, startDate, startDate)

                    AddLog($"{transList.Count} daily transaction(s) retrieved for {startDate}.")

                    AddLog($"Save ELMENIA {transList.Count} nightly transaction(s).")

                    For Each accountHistoryRecord As AccountHistoryRecord In transList
                        ' One failed save aborts the whole run. Days saved earlier in the loop
                        ' stay staged.
                        If Not SaveELMENIANightlyTransaction(accountHistoryRecord, LDT, eMsg) Then
                            Return False
                        End If
                    Next

                    AddLog("ELMENIA nightly transactions saved.")
                Next

                ' AutoRec work runs per account, after every day has been staged, so each
                ' account's batch sees the full range.
                For Each tpId As Long In tpAccounts

                    'Put ELMENIA Transactions data into AutoRec
                    Dim ds As New DataSet
                    Dim params2() As OleDb.OleDbParameter = New ArrayList From {
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, tpId.ToString, "@BankAccountNumber")}.ToArray(GetType(OleDb.OleDbParameter))

                    ' A failed fill aborts the run. A failed evaluation is only logged, and that
                    ' account's items are not committed.
                    If LDT.ExecuteSPFill("ELMENIA_GetTPItems", params2, "ARItems", ds, eMsg) Then

                        'Validate AutoRec Data
                        If Not EvaluateAllianceAutoRecData(LDT, ds, tpId, iUserRefID, eMsg) Then

                            AddLog(eMsg)
                        Else
                            Dim params3() As OleDb.OleDbParameter = New ArrayList From {
                                BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, tpId.ToString, "@BankAccountNumber")}.ToArray(GetType(OleDb.OleDbParameter))

                            ' The commit runs only after the AutoRec for this account was built,
                            ' or skipped because it had no items.
                            If Not LDT.ExecuteSP("[ELMENIA_CommitItems]", params3, eMsg) Then
                                Return False
                            End If
                        End If
                    Else
                        Return False
                    End If
                Next
            Next
        Catch ex As Exception
            ' The stack trace is kept in eMsg so the caller can report where the exception
            ' started.
            eMsg = ex.Message & vbCrLf & ex.StackTrace

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Fetches transactions from the primary API call and falls back to the account history call
    ''' only when the first one throws. If both fail, the empty list created at the start is
    ''' returned, so the caller saves nothing for that day and carries on.
    ''' </summary>
    Private Function GetTransactionWrapper(allianceAPI As ZalnoTia.AllianceAPI, accountNumbers As List(Of Long), startDate As Date, EndDate As Date) As List(Of AccountHistoryRecord)
        Dim transactions As New List(Of AccountHistoryRecord)
        Dim fAddLedgerFailed As Boolean

        Try
            transactions = allianceAPI.GetTransactions(accountNumbers, startDate, EndDate)
        Catch ex As Exception
            fAddLedgerFailed = True

            AddLog(String.Format("[ERROR]: {0}", ex.Message))
        End Try

        If fAddLedgerFailed Then
            AddLog($"The call to v2/accounts/accountHistoryWithIntraday failed. Attempting to retrieve transactions from json/reply/AccountHistory.")

            Dim accountHistory As New List(Of AccountHistoryRecord)
            Dim erMsg As String = ""

            Try
                ' A False result is turned into an exception so that it shares the logging path
                ' with a thrown error. transactions is then left as the empty list.
                If Not allianceAPI.GetAccountHistoryAsOfDate(accountNumbers, startDate, EndDate, accountHistory, erMsg) Then
                    Throw New Exception(erMsg)
                End If

                transactions = accountHistory
            Catch ex As Exception
                AddLog(String.Format("[ERROR]: {0}", ex.Message))
            End Try

        End If

        Return transactions

    End Function

    ''' <summary>
    ''' Turns the staged rows for one account into a single AutoRec and saves it. It returns True
    ''' without saving when there are no rows, and returns False with erMsg set on a save failure or
    ''' exception.
    ''' </summary>
    Private Function EvaluateAllianceAutoRecData(ByRef ldt As Data, ds As DataSet, accountnumber As String, UserID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim AutoRec As New AutoRec

            AutoRec.AccountNumber = accountnumber

            ' The fixed early date is a floor that any real PostedDate exceeds, so after the loop
            ' it holds the latest posting date. Rows posted on day 3 and day 5 give EndDate day 5.
            Dim dEndDate As New DateTime(2000, 1, 1)

            For Each oItem As DataRow In ds.Tables("ARItems").Rows
                ' ClientID and AccountID are overwritten on every row, so the values from the last
                ' row are the ones saved.
                AutoRec.ClientID = xNullFunctions.iNull(oItem("ClientID"), , True)
                AutoRec.AccountID = xNullFunctions.iNull(oItem("AccountID"), , True)

                If xNullFunctions.dNull(oItem("PostedDate"), , True) > dEndDate Then
                    dEndDate = xNullFunctions.dNull(oItem("PostedDate"), , True)
                End If

                Dim AutoRecItem As New AutoRecItem

                ' The comparison is case-insensitive through ToLower. Anything other than "debit",
                ' including an empty value, becomes Revenue.
                If xNullFunctions.sNull(oItem("TransactionCodeType"), , True).ToLower = "debit" Then
                    AutoRecItem.ItemType = AutoRecItem.ItemTypes.CheckReturn 'Can't use expense because Alliance uses too many debit transaction types.
                Else
                    AutoRecItem.ItemType = AutoRecItem.ItemTypes.Revenue
                End If

                AutoRecItem.CheckAmount = xNullFunctions.decNull(oItem("TransactionAmount"), , True)
                AutoRecItem.CheckNumber = xNullFunctions.iNull(oItem("CheckNumber"), , True)
                AutoRecItem.ClearedDate = xNullFunctions.dNull(oItem("PostedDate"), , True)
                AutoRecItem.Description = xNullFunctions.sNull(oItem("Description"), , True)
                AutoRecItem.RefNumber = xNullFunctions.sNull(oItem("TraceNumber"), , True)
                AutoRecItem.TranCode = xNullFunctions.sNull(oItem("TransactionCodeDescription"), , True)

                ' A check transaction becomes Remittance whatever its debit or credit type,
                ' because this override runs after the type was chosen above.
                If CBool(xNullFunctions.bNull(oItem("IsCheckTransaction"), , True)) Then AutoRecItem.ItemType = AutoRecItem.ItemTypes.Remittance

                Dim sTransCode As String = xNullFunctions.sNull(oItem("TransactionCodeDescription"), , True).ToLower

                ' Only the exact description "interest credit", in any letter case, marks the item
                ' as interest.
                If sTransCode = "interest credit" Then AutoRecItem.IsInterest = True

                AutoRec.AutoRecItems.Add(AutoRecItem)
            Next

            AutoRec.EndDate = dEndDate

            ' With no rows there are no items, so the unsaved EndDate keeps its floor value
            ' without effect.
            If AutoRec.AutoRecItems.Count > 0 Then
                If Not AutoRec.Save(ldt, UserID, erMsg) Then
                    Return False
                End If
            End If

        Catch ex As Exception
            erMsg = ex.Message

            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes each transaction inside one account history record to staging through a stored
    ''' procedure. A record whose Transactions is Nothing saves nothing and still returns True.
    ''' </summary>
    Private Function SaveELMENIANightlyTransaction(trns As AccountHistoryRecord, ldt As Data, ByRef ermsg As String) As Boolean
        Try
            If Not trns.Transactions Is Nothing Then
                For Each tran As TransactionListRecord In trns.Transactions
                    ' The @NewID output parameter is required by the procedure's signature, but
                    ' its value is not read after the call.
                    Dim params() As OleDb.OleDbParameter = New ArrayList From {
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.AccountNumber), "@AccountNumber"), ' putting AccountNumber to hopefully solve ConnectLive 17270 error. TransactionID does not seem to be unique in the returned data
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(tran.CheckNumber), "@CheckNumber"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.Description), "@Description"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.ExternalTransactionCode), "@ExternalTransactionCode"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.InstitutionNumber), "@InstitutionNumber"),
                        BuildParam.BuildParam(OleDb.OleDbType.Boolean, xNullFunctions.bNull(tran.IsCheckTransaction), "@IsCheckTransaction"),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, tran.PostedDate, "@PostedDate"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.TraceNumber), "@TraceNumber"),
                        BuildParam.BuildParam(OleDb.OleDbType.Decimal, tran.TransactionAmount, "@TransactionAmount"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.TransactionCodeDescription), "@TransactionCodeDescription"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(tran.TransactionCodeType), "@TransactionCodeType"),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, tran.TransactionDate, "@TransactionDate"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(tran.TransactionID), "@TransactionID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                    }.ToArray(GetType(OleDb.OleDbParameter))

                    ' The first failure stops the loop and returns False. Transactions saved
                    ' before it stay in staging.
                    If Not ldt.ExecuteSP("ELMENIA_SaveNightlyTransaction", params, ermsg) Then
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            ' Only the message is kept here, unlike the caller, which also adds the stack trace.
            ermsg = ex.Message
            Return False
        End Try

        Return True
    End Function

End Class
