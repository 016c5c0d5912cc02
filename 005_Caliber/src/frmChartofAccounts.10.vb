' Opens bank statements and loads bank data for the account selected in the chart-of-accounts
' grid. Each handler takes the Account object from the grid's "Tag" column and its request from
' the clicked ToolStripMenuItem's Tag, usually an Object array of account number, statement date
' and an optional statement type. The statement comes from one of several sources: an integration
' partner, a banking provider returning base64 text, the elmenia API client, a stored procedure
' plus AutomatedBankingIntegration, or a stored BLOB. Most handlers write the result under the
' temp folder of gUserSettingsPath and hand it to Process.Start. Every handler follows the same
' pattern: log entry, start a Stopwatch, log a fault and rethrow, and log the elapsed time in
' Finally.
Imports System.Reflection
Imports ZalnoTia
Imports BelteLin
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports AlmeVo
Imports ControlsLib
Imports SharedObjects
Imports DevExpress.Utils.Menu
Imports ToolTips
Imports Caliber.Base.Models
Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

#Region "Banking Integration"
    ''' <summary>
    ''' Fetches a statement through the integration object that BankIntegrationFactory picks for the
    ''' bank's partner, saves the returned bytes as a PDF and opens it. It does nothing unless the
    ''' sender is a ToolStripMenuItem and a grid row is selected.
    ''' </summary>
    Private Sub GetIntegratedBankStatement(sender As Object, e As EventArgs)
        ' The sender and event args are passed to Enter; the closing Log call in Finally uses the
        ' same category string, so entry and timing records pair up.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try

            If TypeOf sender Is ToolStripMenuItem Then

                If gvCOA.SelectedRowsCount > 0 Then
                    ' Only the first selected row is used, even when several are selected; the
                    ' "Tag" column of its DataRow holds the Common_Objects.Account object.
                    Dim cAccount As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)

                    Dim doNotProcessList As New List(Of Date)

                    ' The account is read again by ID through DT, and only the ID is taken from
                    ' the grid object, so the Bank used below comes from this fresh read. When the
                    ' result is Nothing or has no Bank, the handler ends without a message.
                    Dim acc As Common_Objects.Account = Common_Objects.CommonFunctions.GetAccount(cAccount.AccountID, DT)
                    If Not acc Is Nothing AndAlso Not acc.Bank Is Nothing Then

                        ' The lockbox is looked up from the account's client and bank IDs, and it
                        ' is passed to the partner together with the partner's CustomerId.
                        Dim lockbox As String = Common_Objects.CommonFunctions.GetLockbox(acc.ClientID, acc.Bank.BankID)
                        Dim integrationPartner As Integrations.Banking.BankIntegrationPartner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(acc.Bank.BankID)
                        Dim integration As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(integrationPartner)

                        ' The menu item's Tag must be an Object array: element 0 is the account
                        ' number and element 1 the statement date, converted implicitly to String
                        ' and Date.
                        Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                        Dim accountNumber As String = cRequest(0)
                        Dim stmtDate As Date = cRequest(1)

                        ' GetTempFileName supplies a name ending in .pdf, and the next line places
                        ' it in the temp subfolder of gUserSettingsPath.
                        Dim tempFile As String = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                        tempFile = gUserSettingsPath & "\temp\" & tempFile

                        Dim bytes() As Byte

                        bytes = integration.GetBankStatement(integrationPartner.CustomerId, lockbox, stmtDate, accountNumber)
                        ' WriteAllBytes creates the file or overwrites an existing one, then
                        ' closes it before Process.Start opens the path.
                        IO.File.WriteAllBytes(tempFile, bytes)

                        Process.Start(tempFile)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure is recorded against this method and then rethrown with Throw, which
            ' keeps the original stack trace; the Finally block still logs the elapsed
            ' milliseconds.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' Builds a BankStatementRequest for the bank's account provider, decodes the base64 file
    ''' contents it returns into a temp PDF and opens it. Any error during retrieval is shown as a
    ''' message box instead of being thrown.
    ''' </summary>
    Private Sub GetIntegratedBankStatementV2(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try
            ' This inner Try catches every exception raised while building the request, calling
            ' the provider or writing the file. It shows one generic message and does not rethrow,
            ' so the outer Catch and its Fault log are not reached for those errors.
            Try
                If TypeOf sender Is ToolStripMenuItem Then
                    If gvCOA.SelectedRowsCount > 0 Then
                        Dim cAccount As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)

                        Dim doNotProcessList As New List(Of Date)

                        Dim bankAccount As Common_Objects.Account = Common_Objects.CommonFunctions.GetAccount(cAccount.AccountID, DT)
                        If Not bankAccount Is Nothing AndAlso Not bankAccount.Bank Is Nothing Then
                            Dim tempFile As String = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                            tempFile = gUserSettingsPath & "\temp\" & tempFile

                            Dim stmtDate As Date
                            ' The provider is resolved from the bank's ID through DT, and its
                            ' GetBankStatementById call produces the file at the Task.Run line.
                            Dim bankAccountProvider = Common_Objects.CommonFunctions.GetBankAccountProvider(bankAccount.Bank.BankID, DT)
                            Dim lockbox As String = Common_Objects.CommonFunctions.GetLockbox(bankAccount.ClientID, bankAccount.Bank.BankID)
                            Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                            Dim accountNumber As String = cRequest(0)
                            ' statementDate starts as the Tag's second element converted to
                            ' String. Only the EWB branch below replaces it with a formatted date,
                            ' so for other partners the value goes to StatementId as given.
                            Dim statementDate As String = cRequest(1)
                            Dim integrationPartner As Integrations.Banking.BankIntegrationPartner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(bankAccount.Bank.BankID)

                            ' For EWB, a Nothing date in the Tag opens frmSelectDate. If the
                            ' dialog is not confirmed, stmtDate keeps the default Date value,
                            ' which formats as 01-01-0001.
                            If bankAccount.Bank.IntegrationPartnerID = Integrations.Banking.SupportedBankIntegrationPartners.EWB Then
                                If cRequest(1) Is Nothing Then
                                    Dim datePicker As New frmSelectDate("Choose Statement Date")

                                    If datePicker.ShowDialog() = DialogResult.OK Then
                                        stmtDate = datePicker.SelectedDate
                                    End If
                                Else
                                    stmtDate = cRequest(1)
                                End If

                                ' Format example: a statement for month 3, day 5 gives "03-05-"
                                ' followed by the four-digit year, so month and day are always two
                                ' digits in the request.
                                statementDate = stmtDate.ToString("MM-dd-yyyy")

                            End If

                            Dim clientName = Common_Objects.CommonFunctions.GetClientNameFromClientID(bankAccount.ClientID, DT)
                            Dim mgmtSettings As MgmtCoSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT)
                            Dim statementType As String = "Statement"
                            ' The statement type defaults to "Statement" and is replaced only when
                            ' the Tag has a third element that is not Nothing and whose text is
                            ' not empty. A two-element Tag therefore keeps the default.
                            If cRequest.Length > 2 AndAlso cRequest(2) IsNot Nothing AndAlso Not String.IsNullOrEmpty(cRequest(2).ToString()) Then
                                statementType = cRequest(2).ToString()
                            End If
                            ' The request combines account data (number, routing number,
                            ' management code, ClientID as CustomerId), the lockbox as
                            ' AssociationCode, the partner's ClientId and ClientSecret, and the
                            ' names of the client and the management company.
                            Dim req As New Caliber.BankingIntegration.Models.BankStatementRequest() With {.BankAccountNumber = accountNumber, .ManagementCode = bankAccount.Bank.MgmtCoID,
                                .RoutingNumber = bankAccount.Bank.CheckRoutingNumber, .StatementId = statementDate, .AssociationCode = lockbox,
                                .ClientId = integrationPartner.ClientId, .ClientSecret = integrationPartner.ClientSecret, .ManagementCompanyName = mgmtSettings.Name, .CustomerId = bankAccount.ClientID, .CustomerName = clientName, .StatementType = statementType}

                            ' Task.Run runs the provider call on a thread-pool thread, and .Result
                            ' blocks the UI thread until it finishes. A failure arrives as an
                            ' AggregateException, which the inner Catch turns into the message
                            ' box.
                            Dim fileResponse As Caliber.BankingIntegration.Models.BankStatementFileResponse = Threading.Tasks.Task.Run(Of Caliber.BankingIntegration.Models.BankStatementFileResponse)(Function() bankAccountProvider.GetBankStatementById(req)).Result

                            Using fs As New IO.FileStream(tempFile, IO.FileMode.Create)
                                ' FileContents must be valid base64: invalid text raises a
                                ' FormatException, and a Nothing response raises a null reference.
                                ' Both are caught by the inner Try.
                                Dim bytes() As Byte = Convert.FromBase64String(fileResponse.FileContents)
                                fs.Write(bytes, 0, bytes.Length)
                                fs.Flush()
                            End Using

                            ' The viewer starts after the Using has closed the stream, so the
                            ' bytes are on disk and the file is no longer held open.
                            Process.Start(tempFile)

                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox("The File could not be retrieved from the bank.", MsgBoxStyle.Exclamation, "Bank Statement Error")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Holding Ctrl opens a demo PDF from the application folder instead of contacting the bank.
    ''' The elmenia client is kept in a field and built only on first use, then reused for later calls.
    ''' </summary>
    Private Sub GetELMENIAStatement(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try
            ' Here the Tag's element 1 is converted directly to Date, so a Nothing date becomes
            ' the default Date rather than triggering a prompt.
            If TypeOf sender Is ToolStripMenuItem Then
                If gvCOA.SelectedRowsCount > 0 Then
                    Dim cAccount As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)
                    ' The Ctrl key state is read at the moment the click is handled, not when the
                    ' menu was opened.
                    If Not My.Computer.Keyboard.CtrlKeyDown Then
                        'Show the statement.
                        If cAccount.IsBankLink Then
                            ' Only accounts marked IsBankLink are considered; a linked account
                            ' that the ELMENIA check rejects gets the no-integration message, and
                            ' an unlinked account gets no message at all.
                            If Common_Objects.CommonFunctions.BankIsELMENIA(cAccount.AccountID) Then
                                Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                                Dim bankAccount As String = cRequest(0)
                                Dim statementDate As Date = cRequest(1)

                                If elmenia Is Nothing Then
                                    Dim strSecret As String = ""
                                    Dim strAPIURL As String = ""
                                    ' URL and secret come back by reference. An empty secret
                                    ' leaves elmenia unset.
                                    Common_Objects.CommonFunctions.GetAABAPIInfo(1, cAccount.AccountID, strAPIURL, strSecret)
                                    If strSecret <> "" Then
                                        elmenia = New ZalnoTia.AllianceAPI(strAPIURL, strSecret, SharedObjects.Globals.gUsr.RefID)
                                    End If
                                End If

                                Dim strError As String = ""
                                Dim strStatement As String = ""
                                ' ViewBankStatement reports success through its return value and
                                ' fills strStatement and strError by reference. Success with an
                                ' empty path means the call worked but no statement exists for
                                ' that date.
                                If elmenia.ViewBankStatement(bankAccount, statementDate, strStatement, strError) Then
                                    If strStatement <> "" Then
                                        Process.Start(strStatement)
                                    Else
                                        ' The date is joined to the message as text, so it appears
                                        ' in the current culture's date format.
                                        MsgBox("A bank statement for this the selected date (" & statementDate & ") could not be found.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Bank Statement Available")
                                    End If
                                Else
                                    MsgBox(strError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Statement Retrieval Error")
                                End If
                            Else
                                MsgBox("This is not an account that is linked to Columbia Bank's DataVault integration.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Integration Available")
                            End If
                        End If

                    Else

                        Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                        Dim bankAccount As String = cRequest(0)
                        Dim statementDate As Date = cRequest(1)
                        ' The demo file name joins month, day and year without zero padding: month
                        ' 3 and day 5 give "35" followed by the four-digit year. When the file
                        ' does not exist, nothing is shown.
                        Dim strStatement As String = Application.StartupPath & "\Demo\" & "Statement_" & statementDate.Month & statementDate.Day & statementDate.Year & ".pdf"
                        If System.IO.File.Exists(strStatement) Then
                            Process.Start(strStatement)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Gets the bank's login and lockbox from the GetUBBankInfo stored procedure, then asks
    ''' AutomatedBankingIntegration for the statement file of the chosen date and opens the path it
    ''' returns.
    ''' </summary>
    Private Sub GetUBStatement(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try
            If TypeOf sender Is ToolStripMenuItem Then
                If gvCOA.SelectedRowsCount > 0 Then

                    Dim cAccount As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)

                    ' Unlinked accounts produce no message; linked accounts that fail the
                    ' BankIsUnion check get the no-integration message.
                    If cAccount.IsBankLink Then
                        If Common_Objects.CommonFunctions.BankIsUnion(cAccount.AccountID) Then

                            ' A single input parameter, @AccountID, is built by BuildParam and
                            ' turned into an OleDbParameter array through ArrayList.ToArray with
                            ' the element type.
                            Dim Params() As System.Data.OleDb.OleDbParameter = (New ArrayList(New System.Data.OleDb.OleDbParameter() {
                                        BuildParam(System.Data.OleDb.OleDbType.Integer, cAccount.AccountID, "@AccountID", ParameterDirection.Input)}).ToArray(GetType(System.Data.OleDb.OleDbParameter)))
                            Dim ds As DataSet = New DataSet
                            Dim strError As String = ""

                            ' ExecuteSPFill fills a table named "UB" in ds and reports failure by
                            ' returning False, with the reason in strError, which is shown on the
                            ' matching Else branch.
                            If DT.ExecuteSPFill("GetUBBankInfo", Params, "UB", ds, strError) Then

                                Dim strUserName As String = ""
                                Dim strPassword As String = ""
                                Dim strLockboxCode As String = ""

                                ' Each row overwrites the three values, so with several rows the
                                ' last one wins. With no rows all three stay empty, and the
                                ' lockbox check below stops the handler.
                                For Each r As DataRow In ds.Tables("UB").Rows

                                    strUserName = sNull(r("Username"), , True)
                                    ' The password column is stored encoded; sNull maps a null
                                    ' value to text first, then DECRYPT64 decodes it.
                                    strPassword = DECRYPT64(sNull(r("Password"), , True))
                                    strLockboxCode = sNull(r("LockboxCode"), , True)
                                Next
                                ' The message appears when no lockbox code is found. Exit Sub
                                ' still runs the Finally block, so the timing is logged.
                                If strLockboxCode = "" Then
                                    MsgBox("The system could Not find and appropriate lockbox code associatiated with this account, Union bank requires an association code in order to retrieve statements.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                    Exit Sub
                                End If

                                Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                                Dim accountNumber As String = cRequest(0)
                                Dim stmtDate As Date
                                ' A Nothing date in the Tag opens frmSelectDate; if the dialog is
                                ' cancelled, stmtDate remains the default Date and is still sent
                                ' to the bank call.
                                If cRequest(1) Is Nothing Then
                                    Dim datePicker As New frmSelectDate("Choose Statement Date")
                                    If datePicker.ShowDialog() = DialogResult.OK Then
                                        stmtDate = datePicker.SelectedDate
                                    End If
                                Else
                                    stmtDate = cRequest(1)
                                End If

                                Dim cVault As New AutomatedBankingIntegration(DT.ConnectionString, DT.URL, DT.ConnectionType, "")
                                Dim strTempFolder As String = gUserSettingsPath & "\temp\"
                                Dim strServerTempFile As String = ""
                                Dim strBlob64 As String = ""
                                Dim strConnectionID As String = ""
                                ' GetUnionBankStatementFile receives the connection details, the
                                ' temp folder, credentials, date and lockbox. It returns success
                                ' and fills the server temp file, the base64 blob, strConnectionID
                                ' and strError by reference; on success the path in
                                ' strConnectionID is opened.
                                If cVault.GetUnionBankStatementFile(DT.ConnectionString, DT.URL, DT.ConnectionType, strTempFolder, strUserName, strPassword, stmtDate, strLockboxCode, strServerTempFile, strBlob64, strConnectionID, strError) Then
                                    Process.Start(strConnectionID)
                                Else
                                    MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                End If

                            Else
                                MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            End If

                        Else
                            MsgBox("This is not an account that is linked to Union Bank's integration.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Integration Available")
                        End If
                    End If

                Else

                    Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                    Dim bankAccount As String = cRequest(0)
                    Dim statementDate As Date = cRequest(1)
                    Dim strStatement As String = Application.StartupPath & "\Demo\" & "Statement_" & statementDate.Month & statementDate.Day & statementDate.Year & ".pdf"
                    If System.IO.File.Exists(strStatement) Then
                        Process.Start(strStatement)
                    End If

                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

#End Region

#Region "Bank Statement"
    ''' <summary>
    ''' Opens a statement already stored in the BankStatements table. The statement ID comes from a
    ''' DataRow in the menu item's Tag; holding Ctrl opens a demo PDF from the application folder
    ''' instead.
    ''' </summary>
    Private Sub GetBankStatement(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try

            If TypeOf sender Is ToolStripMenuItem Then
                If gvCOA.SelectedRowsCount > 0 Then
                    Dim cAccount As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)
                    If Not My.Computer.Keyboard.CtrlKeyDown Then
                        'Show the statement.
                        If cAccount.IsBankLink Then
                            ' HasBankStatements decides between loading and the no-statements
                            ' message; an unlinked account falls through with no message.
                            If Common_Objects.CommonFunctions.HasBankStatements(cAccount.AccountID) Then
                                ' In this path the Tag must be a DataRow, not the Object array
                                ' used in the Ctrl path; its "ID" column is read through iNull as
                                ' the statement key.
                                Dim intStatementID As Integer = iNull(DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, DataRow)("ID"), , True)
                                Dim strError As String = ""
                                Dim aBLOB() As Byte = Nothing
                                Dim tempFile As String = Common_Objects.CommonFunctions.GetTempFileName(".pdf")
                                ' DownloadObject reads the StatementBLOB column of the
                                ' BankStatements row whose ID matches into aBLOB. A False return
                                ' or an empty BLOB ends the handler without any message.
                                If DT.DownloadObject(aBLOB, "BankStatements", "ID", "StatementBLOB", intStatementID, strError) Then
                                    If aBLOB.Length > 0 Then
                                        ' The BLOB is written to the temp name from
                                        ' GetTempFileName under gUserSettingsPath, and the same
                                        ' path is then passed to Process.Start.
                                        Dim s As System.IO.FileStream = New System.IO.FileStream(gUserSettingsPath & "\temp\" & tempFile, IO.FileMode.Create)
                                        s.Write(aBLOB, 0, aBLOB.Length)
                                        s.Flush()
                                        s.Dispose()
                                        s.Close()

                                        Process.Start(gUserSettingsPath & "\temp\" & tempFile) 'Load it.
                                    End If
                                End If
                            Else
                                MsgBox("This account does not have any bank statements.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "No Bank Statements Available")
                            End If
                        End If
                    Else

                        Dim cRequest As Object() = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Object())
                        Dim bankAccount As String = cRequest(0)
                        Dim statementDate As Date = cRequest(1)
                        ' Uses the same unpadded month-day-year demo file name as the ELMENIA
                        ' handler, so both handlers open the same demo files.
                        Dim strStatement As String = Application.StartupPath & "\Demo\" & "Statement_" & statementDate.Month & statementDate.Day & statementDate.Year & ".pdf"
                        If System.IO.File.Exists(strStatement) Then
                            Process.Start(strStatement)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

#End Region

#Region "Load DataVault Deposits"


    ''' <summary>
    ''' Asks for a date range in frmQUAVENOLoadTransactions. When confirmed, it passes the selected
    ''' account's ID and bank account number to AutoReconciliation, which loads the transactions and
    ''' reports how many were loaded.
    ''' </summary>
    Private Sub LoadDataVaultTransactionsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try
            If gvCOA.SelectedRowsCount > 0 Then
                Dim acc As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)
                Dim frm As New frmQUAVENOLoadTransactions

                If frm.ShowDialog() = DialogResult.OK Then
                    Dim dteFromDate As Date = frm.FromDate
                    Dim dteToDate As Date = frm.ToDate
                    Dim intAcctID As Integer = acc.AccountID
                    Dim strBankAcctNo As String = acc.BankAccountNumber

                    ' AutoReconciliation is built with the current user, gUsr. The load call
                    ' returns success and fills intTransactionCount and sMessage by reference, and
                    ' sMessage is shown when the load fails.
                    Dim cDataVault As New AutoReconciliation(gUsr)
                    Dim sMessage As String = ""
                    Dim intTransactionCount As Integer = 0
                    If cDataVault.GetDataVaultAutoRecDataForAccountID(DT, intAcctID, strBankAcctNo, dteFromDate, dteToDate, intTransactionCount, sMessage) Then
                        ' IIf leaves the word singular only when the count is exactly 1; a count
                        ' of 0 or 3 adds "s".
                        MsgBox(intTransactionCount & " DataVault transaction" & IIf(intTransactionCount = 1, "", "s") & " have been loaded for this account for the specified date range.", MsgBoxStyle.Information, "DataVault Loading Complete")
                    Else
                        MsgBox("An error occurred while downloading and processing DataVault transactions.  The error was:  " & sMessage, MsgBoxStyle.Exclamation, "DataVault Loading Failed")

                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens frmPendingBankTransactions modally for the first selected account; it does nothing
    ''' when no row is selected, and ShowDialog's result is not used.
    ''' </summary>
    Private Sub ViewPendingTransactionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewPendingTransactionsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim stp As Stopwatch = Stopwatch.StartNew()
        Try
            If gvCOA.SelectedRowsCount > 0 Then
                Dim acc As Common_Objects.Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows()(0))("Tag"), Common_Objects.Account)
                Dim frm As New frmPendingBankTransactions(acc.AccountID)
                frm.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
End Class
