' Posts and reverses reconciliation ledger entries and fetches bank statements for the
' reconciliation form, through several routes. Posting and reversal first get a confirmation token
' with a stored procedure. They stamp that token on every ledger entry, send the entries as one
' list, and then confirm the token so the same transaction is not written twice. The reversal path
' keeps its token in the form field mTokenID between calls. Statements come from a stored file,
' from either of two bank integration versions, or from one of two separately configured statement
' clients that the form caches after first use. Each method logs its entry, any fault and its
' elapsed time under "GL.Reconciliation", then rethrows.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports StaticObjects.Classes
Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

#Region "Member Variables"
#End Region

    ''' <summary>
    ''' Writes one balanced pair of ledger entries, a debit and a credit for the same positive
    ''' amount, under a fresh confirmation token, then confirms the token. It returns False with
    ''' erMsg set when token lookup, posting or confirmation fails, and returns True when the pair
    ''' is posted and confirmed or when no pair was needed.
    ''' </summary>
    Private Function PostGLEntry(ByVal tAmt As Decimal, ByVal debitGLAccountID As Integer, ByVal creditGLAccountID As Integer, ByVal ClientID As Integer, ByVal CostCenterID As Integer _
                                 , ByVal PostingDate As Date, ByVal IsPayment As Boolean, ByVal Desc As String, ByVal arBasis As AlmeVo.Enums.AccountingBasis, ByVal mSource As CaliberData.GeneralLedgerEntry.GLSources _
                                 , ByVal ReconciledID As Integer, ByRef erMsg As String) As Boolean
        ' The reflection lookup must list the exact parameter types, with the ByRef String given
        ' as MakeByRefType. If the signature changes and this list does not, GetMethod finds no
        ' match and the logger receives Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("PostGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Decimal), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Date), GetType(Boolean), GetType(String), GetType(AlmeVo.Enums.AccountingBasis), GetType(CaliberData.GeneralLedgerEntry.GLSources), GetType(Integer), GetType(String).MakeByRefType }, Nothing), "GL.Reconciliation",
                                New Object() {tAmt, debitGLAccountID, creditGLAccountID, ClientID, CostCenterID, PostingDate, IsPayment, Desc, arBasis, mSource, ReconciledID, erMsg}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            ' Starts at zero, so the token is taken from GetTransactionConfirmationToken. A
            ' nonzero ID would instead check whether that token is already confirmed and refuse to
            ' post again.
            Dim ARTransID As Integer = 0
            Dim TransactionIDConfirmed = False
            Dim squery As String = ""

            'Consider if the transaction has already been entered...
            If ARTransID = 0 Then
                'Create the Transaction ID by taking the next ID from the database
                squery = "EXEC GetTransactionConfirmationToken"

                'Get the ID for the transaction from the database
                If Not Globals.DT.SelectScalarInteger(squery, ARTransID, erMsg) Then Return False
            Else
                'Reuse the token if it already has been created...
                squery = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(ARTransID, , True)

                'Get the ID for the transaction from the database
                Dim bTmp = Globals.DT.SelectScalarInteger(squery, TransactionIDConfirmed, erMsg)
                'TranosactionIDConfirmed = False means that the transaction has not yet been written to the database
                'When True, it has been written to the database.
                If TransactionIDConfirmed Then
                    erMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If

            '---Post the GL Entry
            Dim arGLEntries As New ArrayList
            'Work from the positive amount by taking the absolute value of tAmt
            tAmt = System.Math.Abs(tAmt)
            'Create new GL Entry if this is a payment or if the accounting basis is Accrual
            If tAmt <> 0 And (arBasis = AlmeVo.Enums.AccountingBasis.Accrual Or IsPayment) Then
                'Consider debit entry
                Dim tGL As New CaliberData.GeneralLedgerEntry
                ' Both entries use the absolute amount, so tAmt = -250.00 posts a 250.00 debit and
                ' a 250.00 credit. Under Cash basis with IsPayment False, or with tAmt = 0, no
                ' entries are built, and control goes straight to token confirmation.
                tGL.AccountID = debitGLAccountID
                tGL.Amount = tAmt
                tGL.CostCenterID = CostCenterID
                tGL.PostingDate = PostingDate
                tGL.Source = mSource
                tGL.Debit = True 'Posting to the debit side of the Ledger
                tGL.Description = Desc
                tGL.ClientID = ClientID
                tGL.Reconciled = True
                tGL.ReconciledID = ReconciledID
                tGL.TransactionID = ARTransID
                arGLEntries.Add(tGL)
                'Consider credit entry
                tGL = New CaliberData.GeneralLedgerEntry
                ' The credit entry copies every field of the debit entry except the account and
                ' the Debit flag. Both carry Reconciled = True, the ReconciledID and the same
                ' TransactionID, so the pair stays tied to one token.
                tGL.AccountID = creditGLAccountID
                tGL.Amount = tAmt
                tGL.CostCenterID = CostCenterID
                tGL.PostingDate = PostingDate
                tGL.Source = mSource
                tGL.Debit = False 'Posting to the credit side of the Ledger
                tGL.Description = Desc
                tGL.ClientID = ClientID
                tGL.Reconciled = True
                tGL.ReconciledID = ReconciledID
                tGL.TransactionID = ARTransID
                arGLEntries.Add(tGL)

                ' The error text is set before the rollback procedure runs for this token. Any
                ' ledger rows already written under the token are then removed by the database
                ' rather than left half-posted.
                If Not PostGLEntries(arGLEntries) Then
                    erMsg = "Transactions failed to properly post."
                    squery = "EXEC RollbackARTransactions " & xNullFunctions.iNull(ARTransID, , True)
                    Globals.DT.ExecuteSQL(squery, erMsg)
                    Return False
                End If
            End If

            ' This runs even when no entries were posted. The second argument tells the token
            ' check whether the basis is Cash.
            If Not Globals.DT.ValidateAndConfirmToken(ARTransID, arBasis = AlmeVo.Enums.AccountingBasis.Cash, erMsg) Then Return False

            Return True
        Catch ex As Exception
            ' The fault is logged with the same method lookup, and Throw then rethrows the
            ' original exception with its stack trace intact.
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("PostGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Decimal), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Date), GetType(Boolean), GetType(String), GetType(AlmeVo.Enums.AccountingBasis), GetType(CaliberData.GeneralLedgerEntry.GLSources), GetType(Integer), GetType(String).MakeByRefType }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            ' The Finally block runs on every exit, including the early Return False paths, so
            ' elapsed milliseconds are always logged.
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("PostGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Decimal), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Date), GetType(Boolean), GetType(String), GetType(AlmeVo.Enums.AccountingBasis), GetType(CaliberData.GeneralLedgerEntry.GLSources), GetType(Integer), GetType(String).MakeByRefType }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Function

    ''' <summary>
    ''' Wraps the list post so that both a False result and an exception from the data call become a
    ''' plain False. The caller receives no error text, only the Boolean.
    ''' </summary>
    Private Function PostGLEntries(ByRef arE As ArrayList) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("PostGLEntries", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList).MakeByRefType }, Nothing), "GL.Reconciliation", New Object() {arE}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            Dim bErr As Boolean = False
            Dim er As String = ""
            Try
                ' The inner Try catches exceptions from the post. The outer Catch and its fault
                ' logging therefore see only failures outside this call.
                If Not Globals.DT.PostGLEntries(arE, er) Then bErr = True

            Catch ex As Exception
                bErr = True
                er = ex.Message
            End Try

            If bErr Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("PostGLEntries", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList).MakeByRefType }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("PostGLEntries", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList).MakeByRefType }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Function
    ''' <summary>
    ''' Builds a mirror image of each positive ledger entry in glEntries and posts the mirrors under
    ''' the form's token in mTokenID. It confirms the token on success and returns False with erMsg
    ''' set when posting fails.
    ''' </summary>
    Private Function ReverseReconciliationGLEntry(ByVal glEntries As ArrayList, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("ReverseReconciliationGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList), GetType(String).MakeByRefType }, Nothing), "GL.Reconciliation", New Object() {glEntries, erMsg}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            ' The reversal posts on the first entry's posting date. If the list is empty, or its
            ' first item is not a ledger entry, the exception is swallowed and today's date is
            ' used.
            Dim PostingDate As Date = Date.Today
            Try
                PostingDate = CType(glEntries.Item(0), CaliberData.GeneralLedgerEntry).PostingDate
            Catch ex As Exception
            End Try
            Dim er As String = ""
            Dim TransactionIDConfirmed As Boolean = False

            Dim arE As New ArrayList
            ' Token handling shares state with other calls through mTokenID. Zero fetches a new
            ' token into it. A nonzero value is checked first, and if that token is already
            ' confirmed the reversal stops with an error.
            Dim squery As String = ""
            Dim tGL As CaliberData.GeneralLedgerEntry
            '---Post the reversal GL Entry
            'Consider if the transaction has already been entered...
            If mTokenID = 0 Then
                'Create the Transaction ID by taking the next ID from the database
                squery = "EXEC GetTransactionConfirmationToken"
                'Get the ID for the transaction from the database
                If Not Globals.DT.SelectScalarInteger(squery, mTokenID, er) Then Return False
            Else
                'Reuse the token if it already has been created...
                squery = "EXEC GetTransactionConfirmationTokenFromID " & xNullFunctions.iNull(mTokenID, , True)
                'Get the ID for the transaction from the database
                If Not Globals.DT.SelectScalarInteger(squery, TransactionIDConfirmed, er) Then Return False
                'TranosactionIDConfirmed = False means that the transaction has not yet been written to the database
                'When True, it has been written to the database.
                If TransactionIDConfirmed Then
                    erMsg = "This transaction has already been written to the database."
                    Return False
                End If
            End If

            ' Every new entry gets this call's posting date, the ARReversal source and the current
            ' token, so the whole reversal is one confirmable transaction.
            For i As Integer = 0 To glEntries.Count - 1
                'Post a reversal GL Entry
                tGL = New CaliberData.GeneralLedgerEntry
                Dim TmpGL As CaliberData.GeneralLedgerEntry = CType(glEntries(i), CaliberData.GeneralLedgerEntry)
                ' Entries with zero or negative amounts are skipped. If every entry is skipped, an
                ' empty list is still posted and the token is still confirmed.
                If TmpGL.Amount > 0 Then
                    With tGL
                        ' The side is swapped and the amount kept. A 100.00 debit to an account
                        ' becomes a 100.00 credit to that same account, which nets the original to
                        ' zero.
                        If TmpGL.Debit Then
                            .Debit = False
                            .Amount = TmpGL.Amount
                        Else
                            .Debit = True
                            .Amount = TmpGL.Amount
                        End If
                        .ClientID = TmpGL.ClientID
                        ' A description "Rent" becomes "REVERSAL - [Rent]". The Reconciled fields
                        ' are not set on reversal entries.
                        .Description = "REVERSAL - [" & TmpGL.Description & "]"
                        .PostingDate = PostingDate
                        .Source = CaliberData.GeneralLedgerEntry.GLSources.ARReversal
                        .TransactionID = mTokenID
                        .AccountID = TmpGL.AccountID
                        .CostCenterID = TmpGL.CostCenterID
                    End With
                    arE.Add(tGL)
                End If
            Next
            ' The token is confirmed only after a successful post. A failed confirmation returns
            ' False with mTokenID still set.
            If Globals.DT.PostGLEntries(arE, er) Then
                If Not Globals.DT.ValidateAndConfirmToken(mTokenID, False, er) Then Return False
                ' Clearing the token after confirmation makes the next reversal request a fresh
                ' one. If posting fails, the token stays in mTokenID, so a retry goes through the
                ' confirmation check and reuses it.
                mTokenID = 0
            Else
                ' The error text from the data layer wins when it has any. Otherwise the generic
                ' message is used.
                erMsg = If(er <> "", er, "Transactions failed to properly post.")
                Return False
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("ReverseReconciliationGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList), GetType(String).MakeByRefType }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("ReverseReconciliationGLEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(ArrayList), GetType(String).MakeByRefType }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Function

    ''' <summary>
    ''' Fetches a statement PDF from the bank's integration and opens it. The route depends on
    ''' whether the account's bank uses integration version 1 or version 2. Every failure is
    ''' reported in a message box, not returned, and a bank that uses neither version gets no output
    ''' at all.
    ''' </summary>
    Private Sub DownloadBankStatement(ByVal statementId As String, ByVal statementDate As Date, ByVal bankAccountNumber As Decimal, ByVal account As Common_Objects.Account)
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("DownloadBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(String), GetType(Date), GetType(Decimal), GetType(Common_Objects.Account) }, Nothing), "GL.Reconciliation", New Object() {statementId, statementDate, bankAccountNumber, account}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            Dim buffer As Byte() = Nothing
            ' A zero bank account number means the number comes from the account. The account's
            ' text value is parsed as a Decimal, and if parsing fails the value stays zero and the
            ' check below stops the method.
            If account IsNot Nothing And bankAccountNumber = 0 Then
                ' If it's an account-level v2 link, use the account's bank account number instead of the management company's
                Dim lAccountNumber As Decimal
                If Decimal.TryParse(account.BankAccountNumber, lAccountNumber) Then
                    bankAccountNumber = lAccountNumber
                End If
            End If
            ' This check runs before the account is checked for Nothing, so a missing account with
            ' a zero number reports the number error.
            If bankAccountNumber = 0 Then
                XtraMessageBox.Show("Error loading the Bank Account Number", "Error Loading Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' The integration partner and the lockbox are looked up from mBankID and the number
            ' before the account is validated. The account's own bank is used only by the version
            ' 2 route.
            Dim bankIntegration = Common_Objects.CommonFunctions.GetBankIntegrationPartner(mBankID)
            ' Add in lockbox information to simplify bank integration calls.
            ' If there's no lockbox, then default to the management company's code.
            Dim lockboxCode = Common_Objects.CommonFunctions.GetLockbox(Common_Objects.CommonFunctions.GetClientIDFromBankAccountNumber(CStr(bankAccountNumber), DT), mBankID)
            If account Is Nothing Then
                XtraMessageBox.Show(String.Format("Error loading account for Bank Account Number # {0}", bankAccountNumber), "Error Loading Account", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            If account.Bank Is Nothing Then
                XtraMessageBox.Show(String.Format("Error loading bank for Bank Account Number # {0}", bankAccountNumber), "Error Loading Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' The version 1 route asks the integration factory for raw PDF bytes, passing the
            ' partner's customer ID, the lockbox code, the statement date and the number as text.
            If account.Bank.IsBankIntegrationV1 Then
                Try
                    buffer = Global.BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankIntegration).GetBankStatement(bankIntegration.CustomerId, lockboxCode, statementDate, CStr(bankAccountNumber))
                Catch ex As ArgumentNullException
                    ' A missing argument is reported as missing credentials. Any other failure
                    ' shows its own message, and both return without writing a file.
                    XtraMessageBox.Show(DirectCast(ex, ArgumentException).Message, "Your credentials are missing. Please check the Advanced Integration settings for the bank in your Master Bank List", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message, "Error Downloading Bank Statement", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
                If buffer IsNot Nothing Then
                    ' The temp file name carries a second-resolution timestamp, and the file is
                    ' written under the unified user settings path. A Nothing buffer writes and
                    ' opens nothing.
                    Dim statementFile As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "temp\" & "statement_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".pdf"
                    Try
                        IO.File.WriteAllBytes(statementFile, buffer)
                        Diagnostics.Process.Start(statementFile)
                    Catch ex As Exception
                        XtraMessageBox.Show(ex.Message, "Error Creating Bank Statement", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            ElseIf account.Bank.IsBankIntegrationV2 Then
                ' The version 2 route builds a request from the account's bank, the lockbox and
                ' client name for the account's client, the management company setting and the
                ' partner credentials. The file goes under Globals.gUserSettingsPath, not the
                ' unified path.
                Try
                    Dim statementFile As String = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                    statementFile = Globals.gUserSettingsPath & "\temp\" & statementFile
                    Dim provider = Common_Objects.CommonFunctions.GetBankAccountProvider(account.Bank.BankID, DT, False)

                    Dim associationCode As String = Common_Objects.CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)
                    Dim clientName As String = Common_Objects.CommonFunctions.GetClientNameFromClientID(account.ClientID, DT)
                    Dim managementSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT)
                    Dim statementType As String = "Statement"
                    ' For partner ID 16, statementId may carry a type prefix. "X_12" gives type
                    ' "X" and ID "12". "X_12_3" gives "X" and "12", dropping "_3". An ID without
                    ' an underscore keeps the type "Statement".
                    If bankIntegration.IntegrationPartnerID = 16 Then
                        Dim split = statementId.Split("_"c)
                        If split.Length > 1 Then
                            statementType = split(0)
                            statementId = split(1)
                        End If
                    End If
                    Dim statementRequest = New Caliber.BankingIntegration.Models.BankStatementRequest() With {
                        .BankAccountNumber = CStr(bankAccountNumber),
                        .StatementId = statementId,
                        .ManagementCode = account.Bank.MgmtCoID,
                        .RoutingNumber = account.Bank.CheckRoutingNumber,
                        .AssociationCode = associationCode,
                        .ClientId = bankIntegration.ClientId,
                        .ClientSecret = bankIntegration.ClientSecret,
                        .ManagementCompanyName = managementSetting.Name,
                        .CustomerId = CType(account.ClientID, String),
                        .CustomerName = clientName,
                        .StatementType = statementType
                    }

                    ' The provider call runs on the thread pool and the form blocks on Result
                    ' until it finishes. A failure arrives wrapped in an AggregateException, and
                    ' its Message is what the Catch below shows.
                    Dim statementFileResponse = Threading.Tasks.Task.Run(Function() provider.GetBankStatementById(statementRequest)).Result
                    Using FileStream As New IO.FileStream(statementFile, IO.FileMode.Create)
                        ' FileContents must be valid Base64. Otherwise FromBase64String throws,
                        ' and the Catch reports it after an empty file has already been created.
                        Dim Content As Byte() = Convert.FromBase64String(statementFileResponse.FileContents)
                        FileStream.Write(Content, 0, Content.Length)
                        FileStream.Flush()
                        Process.Start(statementFile)
                    End Using
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message, "Error Retrieving Bank Statement", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("DownloadBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(String), GetType(Date), GetType(Decimal), GetType(Common_Objects.Account) }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("DownloadBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(String), GetType(Date), GetType(Decimal), GetType(Common_Objects.Account) }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the PDF stored for statement ID from the StatementBLOB column of the BankStatements
    ''' table, writes it to a temp file and opens it. A failed download or an empty buffer shows
    ''' nothing.
    ''' </summary>
    Private Sub GetBankStatement(ByVal ID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("GetBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Integer) }, Nothing), "GL.Reconciliation", New Object() {ID}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            Try
                Dim er As String = ""
                Dim buffer As Byte() = Nothing
                Dim fileName = Common_Objects.CommonFunctions.GetTempFileName(".pdf")

                'Check for the existence of the bank statement...
                'If one exists, then download it and show it...
                If DT.DownloadObject(buffer, "BankStatements", "ID", "StatementBLOB", ID, er) Then
                    ' A successful download that returns a Nothing buffer throws here, and the
                    ' inner Catch turns that into the retrieval message.
                    If buffer.Length > 0 Then
                        ' The file name comes from GetTempFileName and is placed in the temp
                        ' folder under the unified user settings path.
                        Dim byteUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                        'Create the file
                        Dim FileStream As New IO.FileStream(byteUserSettingsPath & "\temp\" & fileName, IO.FileMode.Create)
                        FileStream.Write(buffer, 0, buffer.Length)
                        FileStream.Flush()
                        FileStream.Dispose()
                        FileStream.Close()

                        'Show a dialog to view the bank statement
                        Diagnostics.Process.Start(byteUserSettingsPath & "\temp\" & fileName)
                    End If
                End If
            Catch ex As Exception
                ' Exceptions from the download, the file write or the open are shown to the user
                ' and not rethrown. The outer fault logging only sees errors raised by this
                ' message box itself.
                MsgBox("There was a problem retrieving this bank statement. The error was: " & ex.Message, MsgBoxStyle.Exclamation, "Bank Statement Retrieval Error")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("GetBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Integer) }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("GetBankStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Integer) }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' The QUAVENO client is cached on the form and built only when both key and secret are non-empty.
    ''' </summary>
    Private Sub GetQUAVENOStatement(ByVal StatementDate As Date, ByVal BankAccountNumber As Decimal)
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("GetQUAVENOStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), "GL.Reconciliation", New Object() {StatementDate, BankAccountNumber}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try

            '---Attempt to log onto the QUAVENO API if necessary...
            If talbero Is Nothing Then
                ' Credentials are read for mAccountID only while no client is cached. Once built,
                ' the client is reused for every later statement on this form, even if the
                ' settings change.
                Dim appID As String = ""
                Dim apiKey As String = ""
                Dim apiSecret As String = ""
                Common_Objects.CommonFunctions.GetPPBIAPIInfo(1, mAccountID, appID, apiKey, apiSecret)
                ' The app ID may be empty, but the key and the secret must both be non-empty for a
                ' client to be built.
                If apiKey <> "" And apiSecret <> "" Then
                    talbero = New QUAVENO.Integration(appID, apiKey, apiSecret)
                End If
            End If

            ' Missing credentials leave the cached client as Nothing, so the lookup is retried on
            ' the next call.
            If talbero Is Nothing Then
                MsgBox("The bank API credentials are not configured for this account.", MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                Return
            End If

            Dim strError As String = ""
            ' On success, the client's GetStatement handles showing the statement, and this method
            ' displays nothing. On failure, its error text is shown.
            If Not talbero.GetStatement(BankAccountNumber.ToString(), StatementDate, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("GetQUAVENOStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("GetQUAVENOStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub
    ''' <summary>
    ''' Gets a statement file for the date and account number from a cached client and opens it. It
    ''' rebuilds the client when the cached one has an empty management company auth key.
    ''' </summary>
    Private Sub GetELMENIAStatement(ByVal StatementDate As Date, ByVal BankAccountNumber As Decimal)
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("GetELMENIAStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), "GL.Reconciliation", New Object() {StatementDate, BankAccountNumber}, False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            '---Attempt to log onto the ELMENIA API if necessary...
            Dim apiKey As String = ""
            Dim apiID As String = ""
            ' Only apiKey decides whether a client is built, and the app ID may be empty. The
            ' current user's RefID is passed to each new client.
            If elmenia Is Nothing Then
                Common_Objects.CommonFunctions.GetAABAPIInfo(1, mAccountID, apiID, apiKey)
                If apiKey <> "" Then
                    elmenia = New ZalnoTia.AllianceAPI(apiID, apiKey, SharedObjects.Globals.gUsr.RefID)
                End If
            ElseIf elmenia.ManagementCompanyAuthKey = "" Then
                ' If no key is found here, the existing client with the empty auth key stays
                ' cached and is used below.
                Common_Objects.CommonFunctions.GetAABAPIInfo(1, mAccountID, apiID, apiKey)
                If apiKey <> "" Then
                    elmenia = New ZalnoTia.AllianceAPI(apiID, apiKey, SharedObjects.Globals.gUsr.RefID)
                End If
            End If
            If elmenia Is Nothing Then
                MsgBox("The bank API credentials are not configured for this account.", MsgBoxStyle.Exclamation, "Statement Retrieval Error")
                Return
            End If
            Dim ePath As String = ""
            Dim strFileName As String = ""
            ' The account number goes in as a Long. On success strFileName holds the file to open,
            ' and on failure ePath carries the error text, not a path.
            If elmenia.ViewBankStatement(CLng(BankAccountNumber), StatementDate, strFileName, ePath) Then
                ' A successful call with no file name means no statement exists for that date.
                If strFileName <> "" Then
                    System.Diagnostics.Process.Start(strFileName)
                Else
                    MsgBox("A bank statement for this the selected date (" & CStr(StatementDate) & ") could not be found.", MsgBoxStyle.Exclamation, "No Bank Statement Available")
                End If
            Else
                MsgBox(ePath, MsgBoxStyle.Exclamation, "Statement Retrieval Error")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("GetELMENIAStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("GetELMENIAStatement", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                { GetType(Date), GetType(Decimal) }, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Sets hover text on the three toolbar buttons. This logging entry passes no argument array,
    ''' since the method has no parameters.
    ''' </summary>
    Private Sub SetRadButtonTooltips()
        LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("SetRadButtonTooltips", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                New Type() {}, Nothing), "GL.Reconciliation", False)
        Dim _timeLoggerWatch = Stopwatch.StartNew()
        Try
            btnViewBankStatement.ToolTip = "View Bank Statement"
            btnImport.ToolTip = "Import Auto-Reconciliation File"
            btnAutoRecPopup.ToolTip = "Show Auto-Reconciliation Matches"
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("SetRadButtonTooltips", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                New Type() {}, Nothing), ex)
            Throw
        Finally
            _timeLoggerWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("SetRadButtonTooltips", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                New Type() {}, Nothing), _timeLoggerWatch.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

End Class
