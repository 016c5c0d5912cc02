' Supporting steps for building client coupons. GetCouponData runs the LoadClientCouponData stored
' procedure for a set of billing records and asks it to fill the CD table of mDS, which the other
' CD-reading methods depend on; if that table is missing, mDS.Tables("CD") is Nothing and their
' first member access throws. GetBillingRecordsIndexed groups CD rows by billing record.
' GetQrUrlResponse turns CD rows into one QR request per billing record, formatting each account
' through GetAccountNumber, and GetAccountQrUrl later picks one account's URL out of that list.
' Every method wraps its body in the same Enter, stopwatch, Fault-and-rethrow, Log-in-Finally
' timing pattern under the "AR.Create Coupons" label.
Imports System.Data
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.Reflection
Imports System.Reflection.Assembly

Imports Common_Objects
Imports Common_Objects.QRGenerator
Imports Common_Objects.PaymentAuthorizations
Imports Common_Objects.TemplateCache
Imports DataCore
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Imports LoggingService
Imports LoggingService.MethodTimeLogger

Partial Public Class ClientCouponOutput

#Region "Variable declarations"
#End Region

#Region "Supporting functions"

    ''' <summary>This is for populating a lookup that we'll use later to display an out-of-sequence warning on
    ''' the preview that the admin will see when doing a regular (non-Autobill) print run.</summary>
    Private Function GetBillingRecordsIndexed(arCBR As ArrayList) As Dictionary(Of Integer, List(Of DataRow))
        ' The Type array given to GetMethod must match the parameter list exactly; if the
        ' signature changes and this array does not, GetMethod returns Nothing and the logger is
        ' handed Nothing instead of this method.
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetBillingRecordsIndexed",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(ArrayList)}, Nothing), "AR.Create Coupons", New Object() {arCBR}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' The Contains check lets this run more than once on the same DataSet without
            ' Columns.Add throwing a duplicate-name error; the column is added as String and
            ' starts empty on every existing row.
            If Not mDS.Tables("CD").Columns.Contains("Used") Then mDS.Tables("CD").Columns.Add("Used", GetType(String))

            Dim oDict As New Dictionary(Of Integer, List(Of DataRow))
            ' Each key maps to the rows DataTable.Select returns, which are the table's own
            ' DataRow objects rather than copies, so changes made through the dictionary show up
            ' in mDS.
            For Each oBR As ClientBillingRecord In arCBR
                ' Duplicate billing record IDs are looked up only once: for records with IDs 5, 5
                ' and 9 the result has two keys, 5 and 9, and the second 5 is skipped.
                If Not oDict.ContainsKey(oBR.BillingRecordID) Then
                    oDict.Add(oBR.BillingRecordID,
                              mDS.Tables("CD").Select("BillingRecordID = " & xNullFunctions.iNull(oBR.BillingRecordID, 1, True)) _
                                .ToList())
                End If
            Next

            Return oDict

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetBillingRecordsIndexed",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(ArrayList)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetBillingRecordsIndexed",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(ArrayList)}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    Private Function GetCouponData(clientBillingRecords As ArrayList, ByRef erMsg As String) As Boolean
        ' MakeByRefType is needed because erMsg is ByRef; a plain String in the Type array would
        ' not match this method.
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetCouponData",
                                                   BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                   New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}, Nothing), "AR.Create Coupons", New Object() {clientBillingRecords, erMsg}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' Holds the parameters to be sent to stored procedures.
            Dim hashSPTables As New Dictionary(Of String, DataTable)
            ' An empty clientBillingRecords still sends this table to the procedure, only with
            ' zero rows.
            Dim billingRecordIDsTable As New DataTable("BillingRecords")
            billingRecordIDsTable.Columns.Add("ID", GetType(Integer))

            For Each oBR As ClientBillingRecord In clientBillingRecords
                ' Every record adds a row even when its ID repeats, unlike the dictionary built in
                ' GetBillingRecordsIndexed.
                billingRecordIDsTable.Rows.Add(oBR.BillingRecordID)
            Next
            hashSPTables.Add("@BillingRecordIDs", billingRecordIDsTable)

            Dim sqlParams As OleDbParameter() 'Parameters get sent along to the proper stored procedure.
            sqlParams = New ArrayList() From {
                BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter))

            ' The Boolean result and any message written into erMsg come straight from
            ' ExecuteSPFillWithTableInputs, with "CD" as the table name it fills in mDS.
            Return Common_Objects.Globals.DT.ExecuteSPFillWithTableInputs(hashSPTables, sqlParams, "[LoadClientCouponData]", "CD", mDS, erMsg)

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetCouponData",
                                                   BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                   New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetCouponData",
                                                   BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                   New Type() {GetType(ArrayList), GetType(String).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' When removeTAcctExtension is True the result is AcctNum alone in both branches, so "1001"
    ''' stays "1001". Otherwise the GetTAcctNumber text is appended, joined by a hyphen only when
    ''' the client does not have AccountNumbersRun set.
    ''' </summary>
    Private Function GetAccountNumber(iClientID As Integer, removeTAcctExtension As Boolean, AcctNum As String, TACCTID As Integer) As String
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetAccountNumber",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Integer), GetType(Boolean), GetType(String), GetType(Integer)}, Nothing), "AR.Create Coupons", New Object() {iClientID, removeTAcctExtension, AcctNum, TACCTID}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim runAccountNumbers As Boolean = False
            ' The client is loaded on every call; a Nothing result would throw on
            ' AccountNumbersRun, and an object that is not a Common_Objects.Client makes
            ' DirectCast throw.
            If DirectCast(gCore.GetObjectFromIDFull(Core.MainObjectTypes.Client, iClientID), Common_Objects.Client).AccountNumbersRun Then
                runAccountNumbers = True
            End If

            Dim retNum As String = ""
            If runAccountNumbers Then
                ' IIf evaluates both arms, so GetTAcctNumber runs even when the extension is
                ' removed and its result is then dropped.
                retNum = AcctNum & IIf(Not removeTAcctExtension, GetTAcctNumber(TACCTID, True), "")
            Else
                ' The two branches differ only in the hyphen and in the Boolean passed to
                ' GetTAcctNumber.
                retNum = AcctNum & IIf(Not removeTAcctExtension, "-" & GetTAcctNumber(TACCTID, False), "")
            End If

            Return retNum

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetAccountNumber",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Integer), GetType(Boolean), GetType(String), GetType(Integer)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetAccountNumber",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Integer), GetType(Boolean), GetType(String), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    Private Function GetQrUrlResponse(supportSpecificUrl As Boolean, ttl As DateTime?, clientBillingRecords As ArrayList, qrCampaign As QrCampaigns) As List(Of QRRequest)
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetQrUrlResponse",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Boolean), GetType(DateTime?), GetType(ArrayList), GetType(QrCampaigns)}, Nothing), "AR.Create Coupons", New Object() {supportSpecificUrl, ttl, clientBillingRecords, qrCampaign}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            Dim qrRequests As New List(Of QRRequest)
            ' Only the first CD row decides whether any QR requests are built, and Rows(0) throws
            ' on an empty table; when the flag is off the method returns an empty list, which
            ' makes GetAccountQrUrl return "".
            If mDS.Tables("CD").Rows(0)("IncludeQRCodeStatements").ToString.ToLower = "true" Then
                ' The gate above lower-cases its value, while this filter compares the sNull
                ' result with "True" as it stands.
                Dim ccRows As List(Of DataRow) = mDS.Tables("CD").AsEnumerable().Where(
                        Function(cdDataRow) xNullFunctions.sNull(cdDataRow("IncludeQRCodeStatements"), 0, True) = "True").ToList()

                For Each oBr As ClientBillingRecord In clientBillingRecords
                    Dim billingRecordCWRows As List(Of DataRow)
                    ' With mIncludeACH, rows are matched on the Client_MA_ID and Account_MA_ID
                    ' columns; otherwise on ClientId and AccountNumber, and only rows whose
                    ' IsClientHavingAdsAndStatements is "True" are kept.
                    If mIncludeACH Then
                        billingRecordCWRows = ccRows.Where(Function(ccRow) _
                            ccRow("Client_MA_ID") = oBr.ClientID AndAlso ccRow("Account_MA_ID") = oBr.TAcctID).ToList()
                    Else
                        billingRecordCWRows = ccRows.Where(Function(ccRow) _
                            ccRow("ClientId") = oBr.ClientID AndAlso
                            ccRow("AccountNumber") = oBr.AccountNumber AndAlso
                            ccRow("IsClientHavingAdsAndStatements") = "True"
                        ).ToList()
                    End If

                    ' A request is created for every billing record, even when no rows matched, in
                    ' which case its Accounts list stays empty; several records for one client
                    ' give several requests with the same ClientId.
                    Dim cr = New QRRequest()
                    cr.MgmtId = Globals.gMgmtCo.CustomerID
                    cr.ClientId = oBr.ClientID
                    cr.Ttl = ttl

                    ' Key properties make Distinct compare the anonymous objects by both values,
                    ' so repeated rows with the same account number and flag add one account,
                    ' while the same number with a different flag adds two.
                    For Each accountRecord In billingRecordCWRows.[Select](
                            Function(dr) New With {
                                Key .AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True),
                                Key .RemoveTAcctExtension = xNullFunctions.bNull(dr("RemoveTAcctExtension"), 0, True)
                            }).Distinct()
                        ' The account number is built with the billing record's TAcctID, not a
                        ' value from the matched row.
                        cr.Accounts.Add(
                            New QRAccounts(GetAccountNumber(oBr.ClientID, accountRecord.RemoveTAcctExtension,
                                                            accountRecord.AccountNumber, oBr.TAcctID), qrCampaign))
                    Next

                    qrRequests.Add(cr)
                Next

                ' The validated list returned here replaces the one built above.
                If supportSpecificUrl Then
                    ' Both V1 & V2 (when activated) will be using specific url because of recent change to pick QRUrl from the ClientIntegrationPartner table
                    ' for client account based on the V2 activation.
                    qrRequests = GetValidatedQrUrls(qrRequests, taskAgentIntegrationPartnerId, Globals.gMgmtCo.CustomerID, qrCampaign)
                Else
                    ' Without specific URLs, every account in every request gets qrDefaultUrl.
                    For Each qrAccount In
                        qrRequests.SelectMany(Function(qrClient) qrClient.Accounts)
                        qrAccount.QrUrl = qrDefaultUrl
                    Next
                End If
            End If

            Return qrRequests

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetQrUrlResponse",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Boolean), GetType(DateTime?), GetType(ArrayList), GetType(QrCampaigns)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetQrUrlResponse",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(Boolean), GetType(DateTime?), GetType(ArrayList), GetType(QrCampaigns)}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when the response list is empty and qrDefaultUrl when no request for clientId
    ''' holds the account, when account is empty, or when the stored URL is blank. For example,
    ''' account "1001" found on client 7 with a blank QrUrl gives qrDefaultUrl.
    ''' </summary>
    Private Function GetAccountQrUrl(account As String, clientId As String, qrUrlsResponse As List(Of QRRequest)) As String
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("GetAccountQrUrl",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(String), GetType(String), GetType(List(Of QRRequest))}, Nothing), "AR.Create Coupons", New Object() {account, clientId, qrUrlsResponse}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            If qrUrlsResponse.Count > 0 Then
                ' Find returns the first request for the client that holds the account, so accounts
                ' held on later requests with the same ClientId are found as well.
                Dim clientFromResponse As QRRequest = qrUrlsResponse.Find(Function(qrClient) qrClient.ClientId = clientId AndAlso
                                                                              qrClient.Accounts.Any(Function(ca) ca.AccountId = account))

                ' The empty-account check runs after the search, so an empty account always falls
                ' back to the default even if a match was found.
                If clientFromResponse IsNot Nothing AndAlso Not String.IsNullOrEmpty(account) Then
                    ' This inner Find cannot return Nothing, because the outer predicate already
                    ' required an account with this AccountId.
                    Dim accountQrUrl As String = clientFromResponse.Accounts.Find(Function(ca) ca.AccountId = account).QrUrl

                    If Not String.IsNullOrWhiteSpace(accountQrUrl) Then
                        Return accountQrUrl
                    Else
                        Return qrDefaultUrl
                    End If
                Else
                    Return qrDefaultUrl
                End If
            Else
                Return ""
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("GetAccountQrUrl",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(String), GetType(String), GetType(List(Of QRRequest))}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("GetAccountQrUrl",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {GetType(String), GetType(String), GetType(List(Of QRRequest))}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the Boolean from Any comes back typed as Object.
    ''' </summary>
    Private Function ShouldGenerateAchData()
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("ShouldGenerateAchData",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {}, Nothing), "AR.Create Coupons", False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' The result is True as soon as one record in mBRS is an ACH or ACH return coupon, and
            ' False when mBRS is empty.
            Return (From billingRecord As ClientBillingRecord In mBRS
                    Where
                        billingRecord.CouponType = CouponTypes.ACHCoupon OrElse
                        billingRecord.CouponType = CouponTypes.ACHReturnCoupon).Any()

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("ShouldGenerateAchData",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("ShouldGenerateAchData",
                                                  BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                                  New Type() {}, Nothing), sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

#End Region

End Class
