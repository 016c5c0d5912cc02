Imports CaliberData
Imports AlmeVo
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Public Class MutualPay
    Private mLocalDT As Data
    Private mMutualPayURL As String = "https://partners.gvcdemo.com/v2"
    Private mLogPath As String = ""
    ''' <summary>
    ''' Page size sent with the single companies request. Companies past this count are not
    ''' returned to the matching loops.
    ''' </summary>
    Private Const _companiesPerPage As Integer = 1500

    ''' <summary>
    ''' A logging failure is swallowed so it can never stop a payment run. An empty mLogPath
    ''' turns logging off.
    ''' </summary>
    Private Sub AddLog(ByVal msg As String)
        Try
            If mLogPath <> "" Then
                ' The file is opened in append mode and closed for every line, so each message
                ' is on disk before the next step runs.
                Dim s As New System.IO.StreamWriter(mLogPath, True)
                s.WriteLine(String.Format("[{0}]: [MUTUALPAY] - {1}", Date.Now.ToString("MM/dd/yyyy hh:mm:ss tt"), msg))
                s.Flush()
                s.Close()
                s.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks the chain of inner exceptions with a rising counter. An outer error wrapping one
    ''' cause logs "ERROR_1 outer message" and then "ERROR_2 inner message".
    ''' </summary>
    Private Sub AddLog(exception As Exception, Optional counter As Integer = 1)
        AddLog(String.Format("ERROR_{0} {1}", counter, exception.Message))

        If exception.InnerException IsNot Nothing Then AddLog(exception.InnerException, counter + 1)
    End Sub

    Public Sub New(ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As AlmeVo.Enums.ConnectionTypes, ByVal slogpath As String)
        mLocalDT = New Data(cnstring, wsurl, cntype)
        ' The log path is set before the settings read so that a failure there can be logged.
        mLogPath = slogpath

        Try
            Dim url As String = ""
            Dim erMsg As String = ""

            ' The default URL is replaced only when the setting is read and is not empty. A
            ' failed read keeps the default and is logged.
            If mLocalDT.GetSettingValue("MutualPayUrl", url, erMsg) AndAlso Not String.IsNullOrEmpty(url) Then
                mMutualPayURL = url
            End If
        Catch ex As Exception
            AddLog(ex.Message)
        End Try
    End Sub

    Public Function RunBatchProcess(ByVal ibankid As Integer, ByRef erMsg As String) As Boolean
        ' The same key appears in the begin and end lines, so the lines of one run can be
        ' paired in a shared log.
        Dim runKey As Guid = Guid.NewGuid()

        Try
            AddLog(String.Format("### Begin MutualPay Batch Processing - {0} ###", runKey.ToString.ToUpper))

            Dim strUseAdvanced As String = ""

            If Not mLocalDT.GetSettingValue("MutualPayAdvanced", strUseAdvanced, erMsg) Then Return False

            '! Use the old batch processing method. Discontinued support
            If strUseAdvanced = String.Empty Then
                ' Only an empty MutualPayAdvanced value selects this path. Any other value,
                ' including "false" or "0", selects the account-based path.
                Return RunBatchProcessOriginal(ibankid, erMsg)
            Else
                Return RunBatchProcessUpdated(ibankid, erMsg)
            End If
        Catch ex As Exception
            AddLog(ex)
            erMsg = ex.Message

            Return False
        Finally
            ' Runs on every exit, including the early Return False after a failed settings
            ' read and any exception.
            AddLog(String.Format("### End MutualPay Batch Processing - {0} ###", runKey.ToString().ToUpper))
        End Try
    End Function

    ''' <summary>
    ''' Client-based path: payments are grouped by ClientID, and each client is matched to a
    ''' company whose customIdentifier equals that ClientID. One batch is opened and published
    ''' per matched client.
    ''' </summary>
    Public Function RunBatchProcessOriginal(ByVal ibankid As Integer, ByRef erMsg As String) As Boolean
        Try
            AddLog("MutualPay no longer supports batch processing by client ID. The customer should be switched over to batch processing by account ID (MutualPayAdvanced = true) immediately.")
            AddLog(String.Format("BANK_ID = {0}", ibankid))
            AddLog(String.Format("MUTUAL_PAY_URL = {0}.", mMutualPayURL))
            AddLog("MUTUAL_PAY_ADVANCED = False")

            '***********************
            'Get Bank Credentials
            '***********************
            Dim strSQL As String = "SELECT CABMOHuname, CABMOHpword FROM Banks WHERE BankID =  " & xNullFunctions.iNull(ibankid, 1, True)

            Dim ds As New DataSet()
            If mLocalDT.SelectFill(strSQL, "CRD", ds, erMsg) = False Then
                AddLog(String.Format("The following error occurred while loading MutualPay credentials from Caliber: {0}.", erMsg))
                Return False
            End If

            Dim uname As String = ""
            Dim pword As String = ""
            ' With several rows the last one wins. With none, both values stay empty and the
            ' check below fails the run.
            For Each row As DataRow In ds.Tables("CRD").Rows
                uname = xNullFunctions.sNull(row("CABMOHUname"))
                pword = DECRYPT64(xNullFunctions.sNull(row("CABMOHPword")))
            Next

            AddLog(String.Format("MUTUAL_PAY_USERNAME = {0}", uname))

            If uname = "" Or pword = "" Then
                AddLog("Credentials not found")
                If uname = "" Then AddLog("Username is an empty string")
                If pword = "" Then AddLog("Password is an empty string")

                erMsg = "No Credentials Found"
                Return False
            End If

            '! Keep in mind that when adding payments to a batch, if the batch is held for funding
            '! and the batch is approved later, the payments in the batch will be flagged as funded.
            '! Payments in the batch will not appear in the reconciliation files until the payments
            '! are funded and the payments no longer appear as funded on the next download.
            AddLog("HOLD_FOR_FUNDING = FALSE")

            Dim token As String = String.Empty

            '************************************************************************************************************************
            'Get the cached Mutual Pay JWT token to avoid hitting their throttling control. If a cached token exists that has not yet
            'expired, the value is returned by the stored proc call. Which we then use in the batch processing logic.
            'If the cached token has expired, a new token is obtained from the Mutual Pay API and then saved to the database for
            'subsequent runs until the next run when the newly saved token will have expired again.
            '************************************************************************************************************************
            If (Not GetCachedToken(erMsg, token)) Then Return False

            'If no cached token has been found, the get a new one and save it in the database.
            '************************************************************************************************************************
            If token Is String.Empty Then
                AddLog("No cached token found. Getting token (Endpoint = /tokens)")

                Try
                    token = GetToken(uname, pword, mMutualPayURL & "/tokens")
                Catch ex As Exception
                    AddLog("The following error occurred while getting a token from MutualPay:")
                    AddLog(ex)
                    erMsg = ex.Message

                    Return False
                End Try

                '**********************
                'Save the MutualPay JWT token to the database to avoid having our access to their API locked.
                '**********************
                If (Not SaveCachedToken(erMsg, token)) Then Return False
            End If

            '***********************
            'Get the payments to upload
            '***********************
            AddLog("Getting payments from Caliber")
            ds = New DataSet()
            If Not mLocalDT.ExecuteSPFill("[MP_GetPayments]", "Payments", ds, erMsg) Then
                AddLog(String.Format("The following error occurred while getting MutualPay payments from Caliber: {0}.", erMsg))

                Return False
            Else
                AddLog(String.Format("{0} payment(s) loaded from Caliber", ds.Tables("Payments").Rows.Count))

                'Create column to use to keep track of processed payments
                ds.Tables("Payments").Columns.Add("Used", GetType(System.String))

                If ds.Tables("Payments").Rows.Count > 0 Then
                    '***********************
                    'Get a list of unique client ids
                    '***********************
                    AddLog("Getting unique client IDs from list of payments from Caliber")
                    Dim clientids As New List(Of Integer)
                    For Each row As DataRow In ds.Tables("Payments").Rows
                        ' Client IDs are kept distinct in first-seen order, and clients are
                        ' processed in that order.
                        If Not clientids.Contains(xNullFunctions.iNull(row("ClientID"))) Then
                            clientids.Add(xNullFunctions.iNull(row("ClientID")))
                            AddLog(String.Format("Added {0} to list of unique client IDs", row("ClientID")))
                        End If
                    Next
                    AddLog(String.Format("{0} unique client ID(s) in the list of clients", clientids.Count))

                    Dim batchID As Integer = Nothing
                    Dim strBatchID = ""

                    AddLog(String.Format("Getting companies (Endpoint = companies?per_page={0}).", _companiesPerPage))
                    Dim req As WebRequest = WebRequest.Create(String.Concat(mMutualPayURL, String.Format("/companies?per_page={0}", _companiesPerPage)))
                    req.Headers.Add("Auth", token)
                    req.Method = "GET"

                    Dim resp = req.GetResponse()
                    Dim respStrm = resp.GetResponseStream()

                    Dim responseReader = New StreamReader(respStrm)

                    '! Mutual Pay returns a list of companies.
                    Dim mpClients As List(Of MPClient) = JsonConvert.DeserializeObject(responseReader.ReadToEnd(), GetType(List(Of MPClient)))
                    resp.Close()

                    AddLog(String.Format("{0} companies retrieved from MutualPay", mpClients.Count))
                    AddLog("Processing Caliber clients")

                    For Each ClientID As Integer In clientids
                        AddLog(String.Format("Processing started for client ID {0}", ClientID))
                        AddLog(String.Format("CALIBER_CLIENT_ID = {0}", ClientID))

                        Dim currentBatchHasItems As Boolean = False
                        Dim paymentIDs As New ArrayList()
                        Dim mutualPayID As Integer = 0
                        ' Starts at 0, so a ClientID that reads as 0 never enters the lookup
                        ' below, and its payments are skipped.
                        Dim strClientID As Integer = 0
                        For Each row As DataRow In ds.Tables("Payments").Select("ClientID = " & ClientID, "ClientID")
                            If xNullFunctions.sNull(row("Used")) = "" Then
                                If (Not strClientID = xNullFunctions.iNull(row("ClientID"))) Then
                                    AddLog(String.Format("CALIBER_CLIENT_ID = {0}", strClientID))

                                    'Reset the "current" MutualPayID to null
                                    mutualPayID = 0

                                    'Find MutualPayID
                                    For Each currentClient As MPClient In mpClients
                                        ' The first company whose customIdentifier converts to
                                        ' the same integer as the ClientID wins.
                                        If xNullFunctions.iNull(currentClient.configs.customIdentifier) = xNullFunctions.iNull(row("ClientID")) Then
                                            mutualPayID = currentClient.id
                                            Exit For
                                        End If
                                    Next

                                    If mutualPayID <> 0 Then
                                        AddLog(String.Format("MUTUAL_PAY_ACCOUNT_ID = {0}", mutualPayID))

                                        If (Not currentBatchHasItems) Then
                                            '***********************
                                            'Code to set ourselves to the Mutual Pay account that matches the client ID for the payment we are processing.
                                            '***********************
                                            Dim cID As String = mutualPayID
                                            Dim cIDByte = Encoding.UTF8.GetBytes(cID)

                                            AddLog("Getting the current company from MutualPay (Endpoint = /companies/current).")
                                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/companies/current"))
                                            req.Headers.Add("Auth", token)
                                            req.Method = "PUT"
                                            req.GetRequestStream().Write(cIDByte, 0, cIDByte.Length)
                                            resp = req.GetResponse()
                                            respStrm = resp.GetResponseStream

                                            responseReader = New StreamReader(respStrm)

                                            '! Mutual Pay returns the details of the current company.
                                            Dim jsonProps As List(Of JSONProps) = BuildJSONList(responseReader)
                                            resp.Close()

                                            AddLog("Creating batch (Endpoint = /batches).")
                                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches"))
                                            req.Headers.Add("Auth", token)
                                            req.Method = "Post"

                                            resp = req.GetResponse()
                                            respStrm = resp.GetResponseStream

                                            responseReader = New StreamReader(respStrm)

                                            'Create a Mutual Pay batch
                                            jsonProps = BuildJSONList(responseReader)
                                            resp.Close()
                                            ' Because the last "id" in the flattened response
                                            ' wins, a nested "id" after the top-level one would
                                            ' be taken as the batch ID.
                                            If (Not GetJSONValue(jsonProps, "id", strBatchID, erMsg)) Then
                                                AddLog(String.Format("The following error occurred while evaluating the response from a batch ID: {0}.", erMsg))

                                                Return False
                                            End If

                                            batchID = xNullFunctions.iNull(strBatchID, 0, True)
                                            AddLog(String.Format("Batch ID {0} created.", strBatchID))

                                            currentBatchHasItems = True
                                            AddLog("Batch created = true")
                                        End If
                                        strClientID = xNullFunctions.iNull(row("ClientID"))
                                        AddLog(String.Format("Current client ID changed to {0}", strClientID))
                                    End If
                                End If

                                'Perform this logic only for client IDs for which a MutualPay account was found.
                                If mutualPayID.Equals(0) = False Then
                                    AddLog(String.Format("Processing payments for MutualPay client ID {0}.", mutualPayID))
                                    paymentIDs.Add(xNullFunctions.iNull(row("PaymentID"), 0, True))

                                    Dim mpObject As New MPObject
                                    'Correct for scientifically formatted values which cannot be used.
                                    Dim flNetAmount As Decimal = xNullFunctions.decNull(row("Amount"))
                                    Dim strInvoiceNumber As String = xNullFunctions.sNull(row("InvoiceNumber"))

                                    'Gather additional invoice numbers to add to invoice number string
                                    For Each InvoiceData As DataRow In ds.Tables("Payments").Select("Used IS NULL AND PaymentID = " & xNullFunctions.iNull(row("PaymentID"), 0, True) & " AND InvoiceID <> " & xNullFunctions.iNull(row("InvoiceID"), 0, True), "ClientID")
                                        ' This path adds no InvoiceID fallback. A merged row
                                        ' with an empty InvoiceNumber leaves a trailing
                                        ' separator, as in "A100, ".
                                        strInvoiceNumber &= ", " & xNullFunctions.sNull(InvoiceData("InvoiceNumber"))
                                        paymentIDs.Add(xNullFunctions.iNull(InvoiceData("PaymentID"), 0, True))
                                        InvoiceData.Item("Used") = "X"
                                    Next

                                    mpObject.accountCode = xNullFunctions.sNull(row("AccountCode"))
                                    If (Not IsDBNull(row("Memo"))) Then
                                        mpObject.additionalAttributes = New MpAdditionalAttributes() With {.checkMemo = xNullFunctions.sNull(row("Memo"))}
                                    End If
                                    mpObject.addressLine1 = xNullFunctions.sNull(row("Address1"))
                                    mpObject.addressLine2 = xNullFunctions.sNull(row("Address2"))
                                    mpObject.addressLine3 = xNullFunctions.sNull(row("Address3"))
                                    mpObject.addressLine4 = xNullFunctions.sNull(row("Address4"))
                                    ' The amount comes from the first row alone. Amounts on
                                    ' merged invoice rows are not added in.
                                    mpObject.amount = flNetAmount
                                    mpObject.checkNumber = xNullFunctions.iNull(row("CheckNumber"))
                                    mpObject.city = xNullFunctions.sNull(row("City"))
                                    mpObject.countryCode = xNullFunctions.sNull(row("Country"))
                                    mpObject.customerId = mutualPayID
                                    mpObject.discountAmount = 0
                                    mpObject.discretionaryData1 = xNullFunctions.sNull(row("discretionaryData1"))
                                    mpObject.discretionaryData2 = xNullFunctions.sNull(row("discretionaryData2"))
                                    mpObject.discretionaryData3 = xNullFunctions.sNull(row("discretionaryData3"))
                                    ' ToUniversalTime treats a stored value whose Kind is not
                                    ' set as local time. At UTC-5, 10:00 is sent as 15:00 UTC.
                                    mpObject.dueDate = CDate(xNullFunctions.dNull(row("DueDate"))).ToUniversalTime
                                    mpObject.glAccount = xNullFunctions.iNull(row("GLAccount"))
                                    mpObject.invoiceComments = xNullFunctions.sNull(row("InvoiceComments"))
                                    mpObject.invoiceNumber = strInvoiceNumber
                                    mpObject.name = xNullFunctions.sNull(row("PayeeName"))
                                    mpObject.netAmount = flNetAmount
                                    mpObject.paymentDate = CDate(xNullFunctions.dNull(row("PaymentDate"))).ToUniversalTime
                                    mpObject.purchaseOrderNumber = xNullFunctions.sNull(row("PONumber"))
                                    mpObject.recipientEmailAddress = xNullFunctions.sNull(row("recipientEmailAddress"))
                                    mpObject.recipientEmailAddress2 = xNullFunctions.sNull(row("recipientEmailAddress2"))
                                    mpObject.state = xNullFunctions.sNull(row("State"))
                                    mpObject.supplierCode = xNullFunctions.sNull(row("PayeeID"))
                                    mpObject.supplierFaxNumber = xNullFunctions.sNull(row("supplierFaxNumber"))
                                    mpObject.totalCheckAmount = flNetAmount
                                    mpObject.transactionDate = CDate(xNullFunctions.dNull(row("PaymentDate"))).ToUniversalTime
                                    mpObject.transactionType = xNullFunctions.sNull(row("TransactionType"))
                                    mpObject.zip = xNullFunctions.sNull(row("ZipCode"))

                                    AddLog("MutualPay object created.")

                                    '***************************************************************
                                    'https://developers.gvcdemo.com/2.0/reference#create-a-transaction
                                    '***************************************************************
                                    Dim jsonb As String = ""
                                    jsonb = JsonConvert.SerializeObject(mpObject)

                                    Dim send As Byte() = Encoding.UTF8.GetBytes(jsonb)

                                    AddLog(String.Format("Creating transactions for batch ID {0} (Endpoint = /batches/{1}/transactions).", batchID, batchID))

                                    req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches/", batchID, "/transactions"))
                                    req.Headers.Add("Auth", token)
                                    req.Method = "POST"
                                    req.GetRequestStream().Write(send, 0, send.Length)
                                    resp = req.GetResponse()
                                    respStrm = resp.GetResponseStream

                                    responseReader = New StreamReader(respStrm)

                                    AddLog(String.Format("Transactions created for batch ID {0}.", batchID))

                                    '! Mutual Pay returns the details of the current company.
                                    Dim companyIDList As List(Of JSONProps) = BuildJSONList(responseReader)
                                    resp.Close()
                                End If
                            End If
                            AddLog("MutualPay payment created from Caliber payment.")
                        Next

                        If currentBatchHasItems = True Then
                            '***********************
                            'Close/Publish the batch
                            '***********************
                            AddLog(String.Format("Publishing batch ID {0} (Endpoint = /batches/{1}/publish).", batchID, batchID))
                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches/", batchID, "/publish"))
                            req.Headers.Add("Auth", token)
                            req.Method = "POST"

                            ' The publish request on this path sends no body, so hold for
                            ' funding is never requested, matching the FALSE logged earlier.
                            resp = req.GetResponse()
                            respStrm = resp.GetResponseStream

                            responseReader = New StreamReader(respStrm)

                            Dim companyIDList As List(Of JSONProps) = BuildJSONList(responseReader)
                            resp.Close()

                            AddLog(String.Format("Batch ID {0} published.", batchID))

                            'Update the payments as complete
                            AddLog("Updating payments in Caliber")
                            ' The same PaymentID may appear once per merged invoice row, so it
                            ' can be updated more than once.
                            For Each paymentID As Integer In paymentIDs
                                Dim pa() As OleDb.OleDbParameter
                                pa = CType(New ArrayList() From {
                                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, paymentID, "@PaymentID")
                                }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                                ' A failed update ends the whole run after this batch was
                                ' published, leaving the remaining payments unmarked.
                                If Not mLocalDT.ExecuteSP("[MP_UpdatePayment]", pa, erMsg) Then
                                    AddLog(String.Format("Error updating SubmittedToMutualPay column for payment ID '{0}' in Caliber. Exception message below.", paymentID))
                                    AddLog(erMsg)
                                    Return False
                                Else
                                    AddLog(String.Format("SubmittedToMutualPay set to true for payment ID {0} in Caliber.", paymentID))
                                End If
                            Next
                        End If
                        AddLog(String.Format("Processing complete for client ID {0}.", ClientID))
                    Next
                End If
            End If
        Catch ex As Exception
            AddLog(String.Format("An error occurred in the RunBatchProcessOriginal method."))
            AddLog(ex)
            erMsg = ex.Message

            Return False
        End Try

        AddLog("MutualPay Standard processing complete.")
        Return True
    End Function

    ''' <summary>
    ''' Saves the token under the "CYRATIA" key with an expiration 200 years after the time of
    ''' saving.
    ''' </summary>
    Private Function SaveCachedToken(ByRef erMsg As String, token As String) As Boolean
        AddLog("Saving cached token in Caliber 'SaveApPartnerProviderToken'.")

        'Calculate the expiration date for the current available MutualPay API token. 
        'Their dynamic throttling control algorithm is a rolling time window.
        Dim expiredate As Date = Now.AddYears(200)

        'Save the cached JWT token
        Dim sp_Params() As OleDb.OleDbParameter =
                            CType(New ArrayList() From {
                                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "CYRATIA", "@PartnerProvider"),
                                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, ENCRYPT64(token), "@Token"),
                                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, expiredate, "@ExpirationDate")
                                    }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        ' The token is stored through ENCRYPT64 and read back through DECRYPT64 in
        ' GetCachedToken. The two must stay paired.
        If (Not mLocalDT.ExecuteSP("[SaveApPartnerProviderToken]", sp_Params, erMsg)) Then
            AddLog(String.Format("The following error occurred while saving the MutualPay token in Caliber: {0}.", erMsg))

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Looks up the token saved under "CYRATIA". The token argument is changed only when a row
    ''' comes back.
    ''' </summary>
    Private Function GetCachedToken(ByRef erMsg As String, ByRef token As String) As Boolean
        Dim resultSet As ArrayList = New ArrayList()

        AddLog("Getting cached token from Caliber 'GetApPartnerProviderToken'.")

        ' The token is stored and looked up under the partner provider key "CYRATIA".
        ' SaveCachedToken must use the same value, or a saved token is never found.
        resultSet.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "CYRATIA", "@PartnerProvider"))

        Dim sp_Params() As OleDb.OleDbParameter = CType(resultSet.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

        Dim ds As New DataSet()

        If (Not mLocalDT.ExecuteSPFill("[GetApPartnerProviderToken]", sp_Params, "Token", ds, erMsg)) Then
            AddLog(String.Format("The following error occurred while getting the cached MutualPay token from Caliber: {0}.", erMsg))

            Return False
        End If

        ' With no rows, token keeps the value passed in. With several rows, the last one wins.
        If (ds.Tables("Token").Rows.Count > 0) Then
            For Each row As DataRow In ds.Tables("Token").Rows
                'Local variable of token is a reference variable.
                '! The reason why we are modifiying the byref argument here rather than
                '! fetching our return value at the bottom of the function is because.
                '! If no DB rows are returned because there is no cached token stored
                '! in the database yet, we want to return Nothing.
                token = DECRYPT64(xNullFunctions.sNull(row("Token")))
            Next
        End If

        ' Returns True whether or not a token was found. Only a failed stored procedure call
        ' returns False.
        Return True
    End Function

    ''' <summary>
    ''' Account-based path: payments are grouped by GLAccount, and each account is matched to a
    ''' company whose customIdentifier equals that GL account. One batch is opened and published
    ''' per matched account, and MutualPayHoldForFunding is sent when publishing.
    ''' </summary>
    Public Function RunBatchProcessUpdated(ByVal ibankid As Integer, ByRef erMsg As String) As Boolean
        Try
            AddLog(String.Format("BANK_ID = {0}", ibankid))
            AddLog(String.Format("MUTUAL_PAY_URL = {0}.", mMutualPayURL))
            AddLog("MUTUAL_PAY_ADVANCED = True")

            '***********************
            'Get Bank Credentials
            '***********************
            Dim strSQL As String = "SELECT CABMOHuname, CABMOHpword FROM Banks WHERE BankID =  " & xNullFunctions.iNull(ibankid, 1, True)

            Dim ds As New DataSet()
            If mLocalDT.SelectFill(strSQL, "CRD", ds, erMsg) = False Then
                AddLog(String.Format("The following error occurred while loading MutualPay credentials from Caliber: {0}", erMsg))
                Return False
            End If

            Dim uname As String = ""
            Dim pword As String = ""
            ' With several rows the last one wins. With none, both values stay empty and the
            ' check below fails the run.
            For Each row As DataRow In ds.Tables("CRD").Rows
                uname = xNullFunctions.sNull(row("CABMOHUname"))
                pword = DECRYPT64(xNullFunctions.sNull(row("CABMOHPword")))
            Next

            AddLog(String.Format("MUTUAL_PAY_USERNAME = {0}", uname))

            If uname = "" Or pword = "" Then
                AddLog("Credentials not found.")
                If uname = "" Then AddLog("Username is an empty string.")
                If pword = "" Then AddLog("Password is an empty string")

                erMsg = "No Credentials Found"
                Return False
            End If

            Dim holdForFunding As Boolean = False
            '! Keep in mind that when adding payments to a batch, if the batch is held for funding
            '! and the batch is approved later, the payments in the batch will be flagged as funded.
            '! Payments in the batch will not appear in the reconciliation files until the payments
            '! are funded and the payments no longer appear as funded on the next download.
            Dim strSetting = ""
            ' A failed read of this setting stops the run before any token or API request.
            If Not mLocalDT.GetSettingValue("MutualPayHoldForFunding", strSetting, erMsg) Then
                AddLog(String.Format("The following error occurred while loading the 'MutualPayHoldForFunding' setting from Caliber: {0}", erMsg))
                Return False
            Else
                holdForFunding = xNullFunctions.bNull(strSetting, 0, True)
            End If
            AddLog(String.Format("HOLD_FOR_FUNDING = {0}", holdForFunding))

            Dim token As String = String.Empty

            '************************************************************************************************************************
            'Get the cached Mutual Pay JWT token to avoid hitting their throttling control. If a cached token exists that has not yet
            'expired, the value is returned by the stored proc call. Which we then use in the batch processing logic.
            'If the cached token has expired, a new token is obtained from the Mutual Pay API and then saved to the database for
            'subsequent runs until the next run when the newly saved token will have expired again.
            '************************************************************************************************************************
            If (Not GetCachedToken(erMsg, token)) Then Return False

            'If no cached token has been found, the get a new one and save it in the database.
            '************************************************************************************************************************
            If token Is String.Empty Then
                AddLog("No cached token found. Getting token (Endpoint = /tokens)")

                Try
                    ' GetToken throws instead of returning an error. Its wrapper exception
                    ' keeps the cause as InnerException, so AddLog(ex) writes ERROR_1 and
                    ' ERROR_2 lines.
                    token = GetToken(uname, pword, mMutualPayURL & "/tokens")
                Catch ex As Exception
                    AddLog("The following error occurred while getting a token from MutualPay:")
                    AddLog(ex)
                    erMsg = ex.Message

                    Return False
                End Try

                '**********************
                'Save the MutualPay JWT token to the database to avoid having our access to their API locked.
                '**********************
                If (Not SaveCachedToken(erMsg, token)) Then Return False
            End If

            '***********************
            'Get the payments to upload
            '***********************
            ds = New DataSet()
            AddLog("Getting payments from Caliber")
            If Not mLocalDT.ExecuteSPFill("[MP_GetPayments]", "Payments", ds, erMsg) Then
                AddLog(String.Format("The following error occurred while getting MutualPay payments from Caliber: {0}", erMsg))
                Return False
            Else
                AddLog(String.Format("{0} payment(s) loaded from Caliber", ds.Tables("Payments").Rows.Count))

                'Create column to use to keep track of processed payments
                ds.Tables("Payments").Columns.Add("Used", GetType(System.String))

                ' With no pending payments, no company list, batch or publish request is made,
                ' and the run returns True.
                If ds.Tables("Payments").Rows.Count > 0 Then
                    '***********************
                    'Get a list of unique GL account IDs
                    '***********************
                    AddLog("Getting unique account IDs from list of payments from Caliber")
                    Dim accountIDs As New List(Of Integer)
                    For Each row As DataRow In ds.Tables("Payments").Rows
                        ' GL accounts are kept distinct in first-seen order. Each one gets its
                        ' own batch, opened and published before the next account starts.
                        If Not accountIDs.Contains(xNullFunctions.iNull(row("GLAccount"))) Then
                            'Always add Caliber account IDs regardless of their relationship (or lack of) to MutualPayAdvanced account IDs.
                            accountIDs.Add(xNullFunctions.iNull(row("GLAccount")))
                            AddLog(String.Format("Added Caliber account ID {0}", row("GLAccount")))
                        End If
                    Next
                    AddLog(String.Format("{0} unique account ID(s) added to the list of payment accounts", accountIDs.Count))

                    Dim batchID As Integer = Nothing
                    Dim strBatchID = ""

                    AddLog(String.Format("Getting companies (Endpoint = /companies?per_page={0})", _companiesPerPage))
                    ' Only this one page is requested. A company that is not among the first
                    ' 1500 returned is never matched, and its payments are skipped.
                    Dim req As WebRequest = WebRequest.Create(String.Concat(mMutualPayURL, String.Format("/companies?per_page={0}", _companiesPerPage)))
                    req.Headers.Add("Auth", token)
                    req.Method = "GET"

                    Dim resp = req.GetResponse()
                    Dim respStrm = resp.GetResponseStream()

                    Dim responseReader = New StreamReader(respStrm)

                    '! Mutual Pay returns a list of companies.
                    Dim mpClients As List(Of MPClient) = JsonConvert.DeserializeObject(responseReader.ReadToEnd(), GetType(List(Of MPClient)))
                    resp.Close()

                    ' Companies are fetched once per run, and every account below is matched
                    ' against this same list.
                    AddLog(String.Format("{0} companies retrieved from MutualPay", mpClients.Count))
                    AddLog("Processing Caliber accounts")

                    For Each accountID As Integer In accountIDs
                        Dim currentBatchHasItems As Boolean = False
                        Dim paymentIDs As New ArrayList()
                        Dim mutualPayID As Integer = 0
                        ' Starts at 0, so the company lookup below runs for the first row of
                        ' each account. A GL account that reads as 0 never enters it, so all
                        ' of its payments are skipped with the warning.
                        Dim accountIDCaliber As Integer = 0

                        AddLog(String.Format("Processing started for account ID {0}", accountID))
                        AddLog(String.Format("CALIBER_ACCOUNT_ID = {0}", accountID))

                        ' All rows in this selection share the same GLAccount, so the sort
                        ' adds no order between them.
                        For Each row As DataRow In ds.Tables("Payments").Select("GLAccount = " & accountID, "GLAccount")
                            AddLog(String.Format("CALIBER_PAYMENT_ID = {0}", xNullFunctions.iNull(row("PaymentID"), 0, True)))

                            If xNullFunctions.sNull(row("Used")) = "" Then
                                '****************************************************************************************
                                'Only run once per Caliber Account ID.
                                '****************************************************************************************
                                If (Not accountIDCaliber = xNullFunctions.iNull(row("GLAccount"))) Then
                                    AddLog(String.Format("CALIBER_GL_ACCOUNT_ID = {0}", accountIDCaliber))

                                    'Reset the "current" MutualPayID to null before looping through MutualPay clients.
                                    mutualPayID = 0

                                    'Set MutualPay company based on Caliber account ID.
                                    '! ## "customerIdentifier" is the Caliber account ID. May not be related to Caliber client ID. ##

                                    '***************************************************
                                    'Find matching MutualPay account for Caliber Account ID comparing to MutualPay customer identifier.
                                    '***************************************************
                                    For Each currentClient As MPClient In mpClients
                                        'Datatype of both variables is Integer after the function call.
                                        If xNullFunctions.iNull(currentClient.configs.customIdentifier) = xNullFunctions.iNull(row("GLAccount")) Then
                                            ' The first company whose customIdentifier converts
                                            ' to the same integer as the GL account wins. Any
                                            ' later company with the same identifier is ignored.
                                            mutualPayID = currentClient.id
                                            Exit For
                                        End If
                                    Next

                                    '****************************************************************
                                    'If an matching MutualPay account was found for Caliber Account ID, then process payments.
                                    '****************************************************************
                                    If mutualPayID <> 0 Then
                                        AddLog(String.Format("MUTUAL_PAY_ACCOUNT_ID = {0}", mutualPayID))

                                        '****************************************************************************************
                                        'currentBatchHasItems is only ever False on the first loop for a given MutualPay ACCCOUNT ID.
                                        '****************************************************************************************
                                        If (Not currentBatchHasItems) Then
                                            '*****************************************************************************
                                            'Code to set ourselves to the Mutual Pay account that matches the MutualPay ID.
                                            '*****************************************************************************
                                            Dim cID As String = mutualPayID
                                            ' The company id is sent as its decimal text, not as
                                            ' JSON.
                                            Dim cIDByte = Encoding.UTF8.GetBytes(cID)

                                            AddLog("Getting the current company from MutualPay (Endpoint = /companies/current)")
                                            ' The batch request below carries no company id, so
                                            ' this switch is what ties the new batch to the
                                            ' matched company, and it must come first. The body
                                            ' is the numeric id as plain UTF-8 text: 1234
                                            ' becomes the four bytes "1234".
                                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/companies/current"))
                                            req.Headers.Add("Auth", token)
                                            req.Method = "PUT"
                                            req.GetRequestStream().Write(cIDByte, 0, cIDByte.Length)

                                            resp = req.GetResponse()
                                            respStrm = resp.GetResponseStream

                                            responseReader = New StreamReader(respStrm)

                                            '! Mutual Pay returns the details of the current company.
                                            Dim jsonProps As List(Of JSONProps) = BuildJSONList(responseReader)
                                            resp.Close()

                                            '**********************************************************************************************************************************************************************************
                                            'Create/Create an open batch for the current MutualPay ID. In addition, save the batchID for later use in creating the transaction and publish the batch. 
                                            '**********************************************************************************************************************************************************************************
                                            AddLog("Creating batch (Endpoint = /batches)")
                                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches"))
                                            req.Headers.Add("Auth", token)
                                            req.Method = "Post"

                                            resp = req.GetResponse()
                                            respStrm = resp.GetResponseStream

                                            responseReader = New StreamReader(respStrm)

                                            'Create a Mutual Pay batch
                                            jsonProps = BuildJSONList(responseReader)
                                            resp.Close()
                                            ' Because the last "id" in the flattened response
                                            ' wins, an "id" inside a nested object that comes
                                            ' after the top-level one would be taken as the
                                            ' batch ID.
                                            If (Not GetJSONValue(jsonProps, "id", strBatchID, erMsg)) Then
                                                AddLog(String.Format("The following error occurred while evaluating the response from a batch ID: {0}.", erMsg))

                                                Return False
                                            End If
                                            batchID = xNullFunctions.iNull(strBatchID, 0, True)
                                            AddLog(String.Format("MUTUAL_PAY_BATCH_ID = {0}", strBatchID))

                                            ' The flag means a batch was opened, not that it
                                            ' already holds transactions. A transaction is
                                            ' posted later in the same row iteration, so a
                                            ' published batch always holds at least one.
                                            currentBatchHasItems = True
                                        End If
                                        'Updated this value within the loop to ensure that the accountIDCaliber variable is of the exact same datatype as PaymentsDS("GLAccount") so that they evaluate to equals each time in subsequent loops.
                                        accountIDCaliber = xNullFunctions.iNull(row("GLAccount"))
                                        AddLog("Caliber GL account updated")
                                        AddLog(String.Format("CALIBER_GL_ACCOUNT_ID = {0}", accountIDCaliber))
                                    End If
                                End If

                                'Perform this logic only for account IDs for which a MutualPay account was found.
                                'Gets set to Zero on each iteration of the outer loop through Caliber accounts.
                                '! Accounts not found in MutualPay will have a zero value.
                                If Not mutualPayID.Equals(0) Then
                                    AddLog(String.Format("Processing payments for MutualPay account ID {0}", mutualPayID))
                                    'Paymnets never get added to this if statement until one is found in MutualPay.
                                    paymentIDs.Add(xNullFunctions.iNull(row("PaymentID"), 0, True))

                                    Dim mpObject As New MPObject
                                    'Correct for scientifically formatted values which cannot be used.
                                    Dim flTotalCheckAmount As Decimal = xNullFunctions.decNull(row("Amount"))
                                    ' An empty InvoiceNumber is replaced on the next line by
                                    ' the InvoiceID as text, so InvoiceID 55 is sent as "55".
                                    Dim strInvoiceNumber As String = xNullFunctions.sNull(row("InvoiceNumber"))

                                    '! Use the InvoiceID value in the invoice number field if the InvoiceNumber value is unavailable
                                    If String.IsNullOrEmpty(strInvoiceNumber) Then strInvoiceNumber = xNullFunctions.sNull(row("InvoiceID"))

                                    'Gather additional invoice numbers for the same payment to add to invoice number string
                                    For Each InvoiceData As DataRow In ds.Tables("Payments").Select("Used IS NULL AND PaymentID = " & xNullFunctions.iNull(row("PaymentID"), 0, True) & " AND InvoiceID <> " & xNullFunctions.iNull(row("InvoiceID"), 0, True), "GLAccount")
                                        ' Rows that share this PaymentID but have another
                                        ' InvoiceID are folded into one transaction. For
                                        ' payment 7 with invoices A100, A101 and A102, the
                                        ' first row sends "A100, A101, A102". A merged row
                                        ' with an empty InvoiceNumber adds its InvoiceID
                                        ' instead.
                                        strInvoiceNumber &= ", " & IIf(String.IsNullOrEmpty(xNullFunctions.sNull(InvoiceData("InvoiceNumber"))), xNullFunctions.sNull(InvoiceData("InvoiceID")), xNullFunctions.sNull(InvoiceData("InvoiceNumber")))
                                        ' The same PaymentID is added once for each merged
                                        ' row, so MP_UpdatePayment runs once per invoice row.
                                        ' In the example above, payment 7 is updated three
                                        ' times.
                                        paymentIDs.Add(xNullFunctions.iNull(InvoiceData("PaymentID"), 0, True))
                                        ' Marking the row "X" makes both the Used check in the
                                        ' outer loop and the "Used IS NULL" filter skip it.
                                        ' The first row of the payment is never marked, but
                                        ' the outer loop does not come back to it.
                                        InvoiceData.Item("Used") = "X"
                                    Next

                                    mpObject.accountCode = xNullFunctions.sNull(row("AccountCode"))
                                    ' additionalAttributes is set only when Memo is not
                                    ' DBNull. An empty-string Memo still creates it with an
                                    ' empty checkMemo.
                                    If (Not IsDBNull(row("Memo"))) Then
                                        mpObject.additionalAttributes = New MpAdditionalAttributes() With {.checkMemo = xNullFunctions.sNull(row("Memo"))}
                                    End If
                                    mpObject.addressLine1 = xNullFunctions.sNull(row("Address1"))
                                    mpObject.addressLine2 = xNullFunctions.sNull(row("Address2"))
                                    mpObject.addressLine3 = xNullFunctions.sNull(row("Address3"))
                                    mpObject.addressLine4 = xNullFunctions.sNull(row("Address4"))
                                    ' The amount comes from the first row alone. Amounts on
                                    ' merged invoice rows are not added in, and amount,
                                    ' netAmount and totalCheckAmount all carry this one value.
                                    mpObject.amount = flTotalCheckAmount
                                    mpObject.checkNumber = xNullFunctions.iNull(row("CheckNumber"))
                                    mpObject.city = xNullFunctions.sNull(row("City"))
                                    mpObject.countryCode = xNullFunctions.sNull(row("Country"))
                                    mpObject.customerId = mutualPayID
                                    ' No discount is ever sent.
                                    mpObject.discountAmount = 0
                                    mpObject.discretionaryData1 = xNullFunctions.sNull(row("discretionaryData1"))
                                    mpObject.discretionaryData2 = xNullFunctions.sNull(row("discretionaryData2"))
                                    mpObject.discretionaryData3 = xNullFunctions.sNull(row("discretionaryData3"))
                                    ' ToUniversalTime treats a stored value whose Kind is not
                                    ' set as local time. At UTC-5, a 10:00 due date is sent as
                                    ' 15:00 UTC.
                                    mpObject.dueDate = CDate(xNullFunctions.dNull(row("DueDate"))).ToUniversalTime
                                    mpObject.invoiceComments = xNullFunctions.sNull(row("InvoiceComments"))
                                    mpObject.invoiceNumber = strInvoiceNumber
                                    mpObject.name = xNullFunctions.sNull(row("PayeeName"))
                                    mpObject.netAmount = flTotalCheckAmount
                                    mpObject.paymentDate = CDate(xNullFunctions.dNull(row("PaymentDate"))).ToUniversalTime
                                    mpObject.purchaseOrderNumber = xNullFunctions.sNull(row("PONumber"))
                                    mpObject.recipientEmailAddress = xNullFunctions.sNull(row("recipientEmailAddress"))
                                    mpObject.recipientEmailAddress2 = xNullFunctions.sNull(row("recipientEmailAddress2"))
                                    mpObject.state = xNullFunctions.sNull(row("State"))
                                    mpObject.supplierCode = xNullFunctions.sNull(row("PayeeID"))
                                    mpObject.supplierFaxNumber = xNullFunctions.sNull(row("supplierFaxNumber"))
                                    mpObject.totalCheckAmount = flTotalCheckAmount
                                    ' The transaction date is the payment date, not a separate
                                    ' column.
                                    mpObject.transactionDate = CDate(xNullFunctions.dNull(row("PaymentDate"))).ToUniversalTime
                                    mpObject.transactionType = xNullFunctions.sNull(row("TransactionType"))
                                    mpObject.zip = xNullFunctions.sNull(row("ZipCode"))

                                    '***************************************************************
                                    'https://developers.gvcdemo.com/2.0/reference#create-a-transaction
                                    '***************************************************************
                                    Dim jsonb As String = ""
                                    jsonb = JsonConvert.SerializeObject(mpObject)

                                    Dim send As Byte() = Encoding.UTF8.GetBytes(jsonb)

                                    '***************************************************************************************
                                    'Add the transactio(s) to the currently Active/Open batch for the current MutualPayAccountID in the loop.
                                    '***************************************************************************************
                                    AddLog(String.Format("Creating transactions for batch ID {0} (Endpoint = /batches/{1}/transactions)", batchID, batchID))

                                    req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches/", batchID, "/transactions"))
                                    req.Headers.Add("Auth", token)
                                    req.Method = "POST"
                                    req.GetRequestStream().Write(send, 0, send.Length)
                                    resp = req.GetResponse()
                                    respStrm = resp.GetResponseStream

                                    responseReader = New StreamReader(respStrm)

                                    AddLog(String.Format("Transactions created for batch ID {0}", batchID))


                                    ' ####### Mutual Pay returns the details of the current company. #######
                                    Dim companyIDList As List(Of JSONProps) = BuildJSONList(responseReader)
                                    resp.Close()
                                End If
                            End If
                            If mutualPayID.Equals(0) Then
                                ' With no match, accountIDCaliber stays 0. The company search
                                ' above then repeats for every row of this account, and this
                                ' warning is logged once per row.
                                AddLog(String.Format("[WARNING] Unable to match {0} to a MutualPay company", row("GLAccount")))
                            Else
                                AddLog(String.Format("MutualPay batch created for {0}", mutualPayID))
                            End If
                        Next


                        'The following If statement publishes the batch and updates the payments in Caliber. The batch has to been created after setting the company account to be processed.
                        '! There has to be at least 1 transaction in the batch for this code to publish it.
                        If currentBatchHasItems Then
                            '******************************************
                            'MutualPayAdvanced means Close/Publish every client batch. Not one batch for all clients.
                            '******************************************
                            AddLog(String.Format("Publishing batch ID {0} (Endpoint = /batches/{1}/publish)", batchID, batchID))
                            req = WebRequest.Create(String.Concat(mMutualPayURL, "/batches/", batchID, "/publish"))
                            req.Headers.Add("Auth", token)
                            req.Method = "POST"
                            req.ContentType = "application/json"
                            ' The hold-for-funding choice travels only in this publish body.
                            ' The batch and its transactions are created without it.
                            Dim content = JsonConvert.SerializeObject(New MBBatchPost With {.holdForFunding = holdForFunding})
                            Dim send As Byte() = Encoding.UTF8.GetBytes(content)
                            ' ContentType and ContentLength must be set before
                            ' GetRequestStream is called. Request headers cannot be changed
                            ' once the stream is open.
                            req.ContentLength = send.Length
                            req.GetRequestStream().Write(send, 0, send.Length)

                            ' A failed publish throws to the outer Catch. None of this
                            ' account's payments is marked, while accounts handled earlier
                            ' stay published and marked.
                            resp = req.GetResponse()
                            respStrm = resp.GetResponseStream

                            responseReader = New StreamReader(respStrm)

                            AddLog(String.Format("Batch ID {0} published", batchID))

                            ' ####### Mutual Pay returns the details of the current company. #######
                            Dim companyIDList As List(Of JSONProps) = BuildJSONList(responseReader)
                            resp.Close()

                            AddLog("Updating payments in Caliber")
                            ' Payments are marked only after the publish call has returned,
                            ' never while transactions are still being added.
                            For Each paymentID As Integer In paymentIDs
                                Dim pa() As OleDb.OleDbParameter
                                pa = CType(New ArrayList() From {
                                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, paymentID, "@PaymentID")
                                }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                                ' A failed update ends the whole run after this batch was
                                ' published. The rest of this account's payments and all later
                                ' accounts are left unmarked.
                                If Not mLocalDT.ExecuteSP("[MP_UpdatePayment]", pa, erMsg) Then
                                    AddLog(String.Format("Error updating SubmittedToMutualPay column for payment ID '{0}' in Caliber. Exception message below", paymentID))
                                    AddLog(erMsg)
                                    Return False
                                Else
                                    AddLog(String.Format("SubmittedToMutualPay set to true for payment ID {0} in Caliber", paymentID))
                                End If
                            Next
                        Else
                            AddLog(String.Format("[WARNING] A batch was not created for account ID {0}", accountID))
                        End If
                        AddLog(String.Format("Processing complete for Caliber account ID {0}", accountID))
                    Next
                End If
            End If
        Catch ex As Exception
            AddLog("An error occurred in the RunBatchProcessUpdated method")
            AddLog(ex)
            erMsg = ex.Message

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Posts the credentials to the token endpoint and returns the "token" value from the
    ''' response. It throws on any failure instead of returning an error flag.
    ''' </summary>
    Private Function GetToken(ByVal uname As String, ByVal pword As String, ByVal uri As String) As String
        ' This check sits outside the Try, so a blank argument surfaces as an unwrapped
        ' ArgumentNullException.
        If (String.IsNullOrWhiteSpace(uname) Or String.IsNullOrWhiteSpace(pword) Or String.IsNullOrWhiteSpace(uri)) Then
            Throw New ArgumentNullException("uname, pword, uri")
        End If

        Dim token As String
        Try
            Dim json = JsonConvert.SerializeObject(New Dictionary(Of String, String) From {{"username", uname}, {"password", pword}})
            Dim response As String

            Using wc As New WebClient()
                ' UploadString throws a WebException on a non-success HTTP status. The Catch
                ' below wraps it.
                response = wc.UploadString(New Uri(uri), "POST", json)

                If (response Is Nothing) Then Throw New Exception("Failed to get response from MutualPay")
            End Using

            ' The response must be a flat JSON object. A nested object or array value makes
            ' this conversion throw, and that error is wrapped as well.
            Dim responseJson = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(response)

            ' The key lookup is case-sensitive, so a "Token" key is not accepted.
            If (Not responseJson.ContainsKey("token")) Then
                Throw New Exception("The token value was not included in response from MutualPay")
            End If

            token = responseJson("token")
        Catch ex As Exception
            ' Any failure inside the Try, including the two thrown above, reaches the caller
            ' with this message and the original exception as its inner exception.
            Throw New Exception("Unable to obtain a MutualPay security token.", ex)
        End Try

        Return token
    End Function

    ''' <summary>
    ''' Flattens a JSON response into name and value pairs, read in document order.
    ''' </summary>
    Private Function BuildJSONList(ByVal sr As StreamReader) As List(Of JSONProps)
        Dim jtr As New JsonTextReader(sr)
        Dim jraps As New List(Of JSONProps)

        Dim JP As JSONProps = Nothing

        While jtr.Read()
            ' Each property name is paired with the next token that carries a value. For
            ' {"id": 42, "status": "open"} the list holds ("id", 42) and ("status", "open").
            ' Start and end tokens of objects and arrays carry no value and never become a
            ' value, and names inside nested objects are listed as well, without their
            ' parent's name.
            If Not jtr.Value Is Nothing Then
                If Not JP Is Nothing Then
                    JP.Value = jtr.Value
                    jraps.Add(JP)
                    JP = Nothing
                End If

                If jtr.TokenType = JsonToken.PropertyName Then
                    JP = New JSONProps
                    JP.Name = jtr.Value
                End If
            End If
        End While

        Return jraps
    End Function

    ''' <summary>
    ''' Returns False only if comparing the names throws. A missing property is not an error.
    ''' </summary>
    Private Function GetJSONValue(ByVal ar As List(Of JSONProps), ByVal propname As String, ByRef propval As String, ByRef ermsg As String) As Boolean
        Try
            For Each JRAP As JSONProps In ar
                ' The match ignores case and surrounding spaces, and the loop does not stop at
                ' the first hit, so the last matching entry in document order wins. When
                ' nothing matches, propval keeps the value it came in with and the function
                ' still returns True.
                If JRAP.Name.Trim.ToLower = propname.Trim.ToLower Then
                    propval = JRAP.Value
                    AddLog(String.Format("GetJsonValue: {0} = {1}", propname, propval))
                End If
            Next
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Sub PostTransaction()
        Dim bjp = JsonConvert.SerializeObject(New MutualPayTransaction())

        If bjp = "" Then
        End If
    End Sub
End Class
