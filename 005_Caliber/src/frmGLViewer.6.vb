' Runs on a BackgroundWorker to fetch check images for one general-ledger row and return them as a
' list of CheckImage objects in e.Result. The row's Source picks the flow: AP rows expand through
' GetARInfo into a list of transaction ids and may yield several images, while cdAR rows resolve
' one payment through GetPaymentInfo. In each flow the bank's integration setting chooses the
' provider path: the TALBERO Integration object, the HOADTS web service, the ZalnoTia API, or the
' V1 factory and V2 async BankingIntegration calls. Many failure paths show a message box, and
' wherever e.Result is not assigned it stays Nothing for the completion handler. Lookups go
' through the shared DT data object, and the form-level talbero field holds the last Integration
' object created.
Imports System.ComponentModel
Imports ZalnoTia
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base.Models
Imports CaliberData.AccountData
Imports CaliberData.BankData
Imports CaliberData.GeneralLedgerEntry
Imports Common_Objects.CommonFunctions
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Integrations
Imports Integrations.Banking
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports QUAVENO
Imports SharedObjects

Partial Public Class frmGLViewer
    Inherits XtraForm

    ''' <summary>
    ''' Takes the selected row from e.Argument. Only the GLSources values AP and cdAR are handled;
    ''' any other source returns without setting e.Result.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheck.DoWork

        ' These credential and error buffers are passed to GetPPBIAPIInfo and then tested in both
        ' TALBERO branches.
        Dim APIUser As String = ""
        Dim APIPassword As String = ""
        Dim error_desc As String = ""
        Dim CurrentDataRow As DataRow = e.Argument
        Dim sql As String = ""

        Select Case CType(iNull(CurrentDataRow("Source")), GLSources)
            Case GLSources.AP
                Dim aPArray As List(Of Integer) = Nothing
                Dim DebitAccountID As Integer
                ' GetARInfo fills aPArray with the transaction ids to fetch and DebitAccountID
                ' with the debit account. Later credential and bank lookups in this flow use
                ' DebitAccountID rather than the row's AccountID.
                GetARInfo(iNull(CurrentDataRow("TransactionID")), aPArray, DebitAccountID)
                ' An empty id list means there is nothing to fetch, so the whole AP flow is
                ' skipped and e.Result stays Nothing.
                If aPArray.Count > 0 Then
                    Dim accountId As Integer = CurrentDataRow("AccountID")
                    Dim glAccount = GetAccount(accountId, DT)
                    ' The integration type comes from the transaction, with 0 as the first
                    ' argument. The flag tested next comes from the bank of the row's GL account
                    ' instead.
                    Dim integratedBank As AdvancedIntegrationBanks = AdvancedBankingIntegrationType(0, iNull(CurrentDataRow("TransactionID")))
                    ' When this bank flag is set it takes precedence over integratedBank. Images
                    ' for every id and the row's posting date come from RequestBISARCheckImage,
                    ' and Exit Sub skips the Select below.
                    If glAccount.Bank.UseCheckaltIntegration Then
                        Dim CheckImages = New List(Of Integrations.Banking.CheckImage)
                        CheckImages.AddRange(RequestBISARCheckImage(glAccount, aPArray, CDate(CurrentDataRow("PostingDate"))))
                        e.Result = CheckImages
                        Exit Sub
                    End If
                    Select Case integratedBank
                        Case AdvancedIntegrationBanks.TALBEROIntegration
                            ' Passes 0 and the debit account. The cdAR flow passes 1 and the row's
                            ' account to the same function.
                            GetPPBIAPIInfo(0, DebitAccountID, APIUser, APIPassword, error_desc)
                            If APIPassword <> "" And error_desc <> "" Then
                                ' The Integration object is kept in the form field talbero and
                                ' shows the checks itself, so this branch leaves e.Result unset.
                                talbero = New Integration(APIUser, APIPassword, error_desc)
                                talbero.ViewMultipleARChecks(aPArray)
                            End If
                        Case AdvancedIntegrationBanks.UnivestIntegration
                            Dim bSvc As New BelteLin.com.mysmartstreet.www.HOADTS
                            ' Credentials come from the GL account's bank record, not from the
                            ' GetUBBankInfo procedure that the cdAR flow uses.
                            Dim uname = glAccount.Bank.CABMOHuname
                            Dim p = glAccount.Bank.CABMOHpword
                            Dim checksList = New List(Of Integrations.Banking.CheckImage)
                            ' Makes one service call per transaction id, and each call adds one
                            ' CheckImage. With ids 101 and 102 the list holds two entries in that
                            ' order.
                            For Each item As Integer In aPArray
                                ' Zero-length arrays rather than Nothing, so ConvertToBitmap gets
                                ' an array object if the service leaves them untouched.
                                Dim result As Byte() = New Byte(-1) {}
                                Dim back As Byte() = New Byte(-1) {}
                                bSvc.GetCheckImageData(uname, p, item, result, back)

                                checksList.Add(New Integrations.Banking.CheckImage() With {
                                                   .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(result),
                                                   .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(back)
                                                   })
                            Next
                            ' Assigned only after the loop, so an exception in any single call
                            ' ends the work before a result is set.
                            e.Result = checksList
                        Case AdvancedIntegrationBanks.ELMENIAIntegration
                            ' Builds one LockboxDocumentRequest per row the procedure returns for
                            ' each id. An id with no rows adds nothing, and an id with two rows
                            ' adds two requests.
                            Dim reqList As New List(Of LockboxDocumentRequest)
                            Dim errorMessage As String = ""
                            For Each item As Integer In aPArray
                                Dim ds As New DataSet
                                sql = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & iNull(item, 1)
                                ' A failed SelectFill skips that id without stopping the loop. Its
                                ' error text goes into errorMessage, the same variable checked
                                ' after the loop.
                                If DT.SelectFill(sql, "ELMENIA", ds, errorMessage) Then
                                    For Each r As DataRow In ds.Tables("ELMENIA").Rows
                                        Dim req As New LockboxDocumentRequest
                                        req.DocumentID = item
                                        req.ManagementCompanyID = sNull(r("MgmtCoID"), 0, True)
                                        req.AssociationID = sNull(r("AssociationID"), 0, True)
                                        req.MemberID = sNull(r("MemberID"), 0, True)
                                        reqList.Add(req)
                                    Next
                                End If
                            Next
                            If reqList.Count > 0 Then
                                Dim elmeniaUser As String = ""
                                Dim elmeniaPassword As String = ""
                                ' The password buffer comes before the user buffer here, the same
                                ' order the ZalnoTia API constructor below takes them.
                                GetAABAPIInfo(0, DebitAccountID, elmeniaPassword, elmeniaUser)
                                ' An empty user means no credentials were found, so a message is
                                ' recorded instead of calling the API.
                                If elmeniaUser <> "" Then
                                    Dim elmenia As New ZalnoTia.AllianceAPI(elmeniaPassword, elmeniaUser, gUsr.RefID)
                                    elmenia.GetMultipleLockboxDocuments(reqList, errorMessage)
                                Else
                                    errorMessage = "No check image available."
                                End If
                            Else
                                ' No requests means no lookup returned rows. A dialog is shown and
                                ' e.Result stays unset.
                                XtraMessageBox.Show(String.Format("There are no check images loaded on the bank for the selected invoice"),
                                                "No data from Western Alliance Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' Any text left in errorMessage, whether from the lookups or the
                            ' credential check, produces a single dialog that cites only the first
                            ' id in aPArray.
                            If errorMessage <> "" Then
                                XtraMessageBox.Show(String.Format("Error getting check image for check number {0} {1} {2}.", aPArray.FirstOrDefault(), "Error:", errorMessage),
                         "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Case Else
                            Dim checksList = New List(Of Integrations.Banking.CheckImage)
                            'Handle Bank Integration APIs
                            If IsBankIntegrationPartner(accountId) Then
                                If glAccount.Bank.IsBankIntegrationV1() Then
                                    Try
                                        ' The partner is resolved from the bank of the debit
                                        ' account returned by GetARInfo, not from glAccount.
                                        Dim integrationPartner = GetBankIntegrationPartner(GetBankIdForDebitArAccount(DebitAccountID))
                                        Dim bankingIntegrationApi = BankIntegration.BankIntegrationFactory.GetIntegratedBank(integrationPartner)
                                        For Each transactionId As Integer In aPArray
                                            ' Each id is matched to a lockbox record by external
                                            ' id and the row's posting date. Ids with no record
                                            ' are skipped, so the list can be shorter than aPArray
                                            ' or even empty.
                                            Dim lockboxRecord = GetLockboxRecordByExternalId(transactionId, CurrentDataRow("PostingDate"), DT)
                                            If lockboxRecord IsNot Nothing Then
                                                Dim arCheckImage = bankingIntegrationApi.GetArCheckImage(integrationPartner.CustomerId, lockboxRecord.LockboxCode, lockboxRecord.BankAccountNumber.ToString(), lockboxRecord.PostingDate, lockboxRecord.GetExternalId())
                                                checksList.Add(arCheckImage)
                                            End If
                                        Next
                                        ' Set even when the list is empty. Only an exception,
                                        ' handled below, leaves the result unset.
                                        e.Result = checksList
                                    Catch ex As Exception
                                        XtraMessageBox.Show(String.Format("Error getting check image for the selected check number."), "Error Downloading Check Image",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try

                                ElseIf glAccount.Bank.IsBankIntegrationV2() Then
                                    ' V2 banks use the same helper as the bank-flag path above.
                                    checksList.AddRange(RequestBISARCheckImage(glAccount, aPArray, CDate(CurrentDataRow("PostingDate"))))
                                    e.Result = checksList
                                End If
                            End If
                    End Select
                End If
            Case GLSources.cdAR
                ' A cdAR row stands for a single payment, so each path below yields at most one
                ' image.
                Dim glAccount = GetAccount(CurrentDataRow("AccountID"), DT)
                Dim bankId = If(glAccount IsNot Nothing AndAlso glAccount.Bank IsNot Nothing, glAccount.Bank.BankID, Nothing)
                Select Case glAccount.Bank.AdvancedIntegration
                    Case AdvancedIntegrationBanks.TALBEROIntegration
                        ' Uses first argument 1 and the row's AccountID, where the AP flow passed
                        ' 0 and the debit account.
                        GetPPBIAPIInfo(1, iNull(CurrentDataRow("AccountID")), APIUser, APIPassword, error_desc)
                        If APIPassword <> "" And error_desc <> "" Then
                            Dim paymentinfo As New List(Of String)
                            ' paymentinfo is handed whole to ViewCheck. As in the AP TALBERO path,
                            ' the Integration object shows the image and e.Result stays unset.
                            GetPaymentInfo(iNull(CurrentDataRow("TransactionID")), paymentinfo)
                            talbero = New Integration(APIUser, APIPassword, error_desc)
                            talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.ARChecks, 0, bDemoMode, paymentinfo)
                        End If
                    Case AdvancedIntegrationBanks.UnivestIntegration
                        Dim bSvc As New BelteLin.com.mysmartstreet.www.HOADTS
                        ' Builds a one-parameter array for GetUBBankInfo from an ArrayList
                        ' converted to OleDbParameter().
                        Dim [paramArray] As OleDb.OleDbParameter() = New System.Collections.ArrayList From {
                            BuildParam(OleDb.OleDbType.Integer, glAccount.AccountID, "@AccountID")
                                }.ToArray(GetType(OleDb.OleDbParameter))
                        Dim ds As New DataSet
                        Dim errMsg As String = ""
                        ' A failed lookup shows errMsg and ends the work with no result.
                        If Not DT.ExecuteSPFill("GetUBBankInfo", [paramArray], "UB", ds, errMsg) Then
                            MsgBox(errMsg, MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                        Dim Smartstreetkey As String = ""
                        Dim SmartstreetVectorKey As String = ""
                        ' If several rows come back, the last row's key and its DECRYPT64-decoded
                        ' password are the ones used.
                        For Each r As DataRow In ds.Tables("UB").Rows
                            Smartstreetkey = sNull(r("Username"), 0, True)
                            SmartstreetVectorKey = SharedObjects.Functions.DECRYPT64(sNull(r("Password"), 0, True))
                            Dim LockboxCode As String = sNull(r("LockboxCode"), 0, True)
                        Next
                        Dim paymentinfo As New List(Of String)
                        GetPaymentInfo(iNull(CurrentDataRow("TransactionID")), paymentinfo)
                        ' Index 1 of paymentinfo is read as the check number and index 2 as the
                        ' amount. GetPaymentInfo must therefore supply at least three entries, or
                        ' this line throws ArgumentOutOfRangeException.
                        Dim CheckNumber As String = paymentinfo(1)
                        Dim ReturnedString As String
                        Dim result As Byte() = New Byte(-1) {}
                        Dim backresult As Byte() = New Byte(-1) {}
                        Dim DecimalValue As Decimal
                        ' TryParse leaves DecimalValue at 0 when the text is not a number. For
                        ' example, "250.00" gives 250.00 and an empty string gives 0.
                        Decimal.TryParse(paymentinfo(2), DecimalValue)
                        ' The cleared date is found by account, check number and amount, and it
                        ' selects which day's transactions TranRq returns.
                        Dim ClearedDate = GetCheckClearedDate(glAccount.AccountID, paymentinfo(1), DecimalValue, DT)
                        Dim GetTransactionsStringResult As String = bSvc.TranRq(Smartstreetkey, SmartstreetVectorKey, ClearedDate)
                        ' The service answers with XML text, which is deserialized into
                        ' TranRqResp.
                        Dim s = New System.Xml.Serialization.XmlSerializer(GetType(TranRqResp))
                        Using sr As New System.IO.StringReader(GetTransactionsStringResult)
                            ' Takes the first transaction whose CheckNumber string equals
                            ' CheckNumber exactly, so "0105" does not match "105".
                            Dim Result1 = CType(s.Deserialize(sr), TranRqResp).Transactions.Find(Function(p1) p1.CheckNumber IsNot Nothing AndAlso p1.CheckNumber = CheckNumber)
                            If Result1 IsNot Nothing Then
                                ' The image request needs the service's own TransactionID from the
                                ' matched entry, not the GL transaction id.
                                ReturnedString = bSvc.GetCheckImageData(Smartstreetkey, SmartstreetVectorKey, Result1.TransactionID, result, backresult)
                            Else
                                ' Any value other than success sends the flow to the missing-image
                                ' message below.
                                ReturnedString = "No image"
                            End If
                        End Using
                        Dim checksList = New List(Of Integrations.Banking.CheckImage)
                        ' ToLower makes the comparison case-insensitive, so "Success" and
                        ' "SUCCESS" both count.
                        If ReturnedString.ToLower().Equals("success") Then
                            checksList.Add(New Integrations.Banking.CheckImage() With {
                                                   .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(result),
                                                   .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(backresult)
                                                   })
                            e.Result = checksList
                        Else
                            XtraMessageBox.Show("SmartStreet does not have an available image for Check Number " + CheckNumber + ".", "Missing Check Image",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Case AdvancedIntegrationBanks.ELMENIAIntegration
                        ' This flow maps the GL transaction to a payment, then maps the payment to
                        ' the bank details needed for the GetCheck call.
                        Dim TransactionID As Integer = iNull(CurrentDataRow("TransactionID"))
                        Dim error_db As String = ""
                        Dim PaymentID As Integer = 0
                        Dim ds As New DataSet
                        ' If several payments share the GL transaction, the loop keeps the last
                        ' PaymentID. With none, PaymentID stays 0 and the guard below skips the
                        ' procedure.
                        If DT.SelectFill("SELECT PaymentID FROM Payments WHERE GLTransactionID = " & iNull(TransactionID, 1), "P", ds, error_db) = True Then
                            For Each r As DataRow In ds.Tables("P").Rows
                                PaymentID = iNull(r("PaymentID"), 0, True)
                            Next r
                        End If
                        Dim [paramArray] As OleDb.OleDbParameter() = New System.Collections.ArrayList From {
                                        BuildParam(OleDb.OleDbType.Integer, PaymentID, "@PaymentID")
                                        }.ToArray(GetType(OleDb.OleDbParameter))
                        Dim out As New DataSet
                        ' PaymentID > 0 is tested first, so AndAlso never runs the procedure for a
                        ' missing payment. That case and a procedure failure both reach the error
                        ' message at the end.
                        If PaymentID > 0 AndAlso DT.ExecuteSPFill("ELMENIA_GetPaymentInfo", [paramArray], "PI", out, error_db) = True Then
                            If out.Tables.Item("PI").Rows.Count > 0 Then
                                Dim AccountNumber As Long
                                Dim CheckNumber As Integer
                                Dim PostedDate As Date
                                Dim TransactionAmount As Decimal
                                Dim TraceNumber As Long
                                ' As above, when several rows come back, the last row's values are
                                ' the ones used.
                                For Each r As DataRow In out.Tables("PI").Rows
                                    AccountNumber = lNull(r("BankAccountNumber"))
                                    CheckNumber = iNull(r("CheckNumber"))
                                    PostedDate = dNull(r("PostedDate"))
                                    TransactionAmount = decNull(r("TransactionAmount"))
                                    TraceNumber = lNull(r("TraceNumber"))
                                Next
                                Dim elmeniaUser As String = ""
                                Dim elmeniaPassword As String = ""
                                ' Uses first argument 1 and the row's account, where the AP flow
                                ' passed 0 and the debit account.
                                GetAABAPIInfo(1, glAccount.AccountID, elmeniaPassword, elmeniaUser)
                                If elmeniaUser <> "" Then
                                    Dim elmenia As New ZalnoTia.AllianceAPI(elmeniaPassword, elmeniaUser, gUsr.RefID)
                                    Try
                                        ' CStr formats PostedDate with the current culture, so the
                                        ' text sent depends on the machine's regional settings.
                                        Dim elmeniaCheckImage As Integrations.Banking.CheckImage = elmenia.GetCheck(AccountNumber, TransactionAmount, CStr(PostedDate), CheckNumber, TraceNumber)
                                        ' A returned object without a front image counts as no
                                        ' image.
                                        If elmeniaCheckImage IsNot Nothing AndAlso elmeniaCheckImage.FrontOfCheck IsNot Nothing Then
                                            Dim checksList = New List(Of Integrations.Banking.CheckImage)
                                            checksList.Add(elmeniaCheckImage)
                                            e.Result = checksList
                                        Else
                                            XtraMessageBox.Show("There are no check images loaded on the bank for the selected payment.",
                                                "No data from Western Alliance Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                    Catch ex As Exception
                                        ' When the exception wraps another, the inner message is
                                        ' shown instead of the outer one.
                                        Dim errorText As String = If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message)
                                        XtraMessageBox.Show(String.Format("Error getting check image for transaction {0}. Error: {1}", TransactionID, errorText),
                                            "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try
                                Else
                                    XtraMessageBox.Show("No check image available.",
                                        "No data from Western Alliance Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            Else
                                XtraMessageBox.Show(String.Format("There are no check images loaded on the bank for the selected payment."),
                                    "No data from Western Alliance Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            XtraMessageBox.Show(String.Format("Error getting payment info for transaction {0}. Error: {1}", TransactionID, error_db),
                                        "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Case Else
                        ' Remaining banks use the V1 or V2 integration paths below. A bank that is
                        ' neither gets no image and no message.
                        If glAccount IsNot Nothing And glAccount.Bank IsNot Nothing Then
                            If glAccount.Bank.IsBankIntegrationV1() Then
                                ' old banking integration api
                                Try
                                    ' This partner lookup is keyed by the bank and the
                                    ' "ap_check_image" string, unlike the AP flow, which passes
                                    ' only a bank id.
                                    Dim integrationPartner = GetBankIntegrationPartner(glAccount.Bank.BankID, "ap_check_image")
                                    Dim bankingIntegrationApi = BankIntegration.BankIntegrationFactory.GetIntegratedBank(integrationPartner)
                                    Dim paymentinfo As New List(Of String)
                                    GetPaymentInfo(iNull(CurrentDataRow("TransactionID")), paymentinfo)
                                    Dim CheckAmount As Decimal
                                    Decimal.TryParse(paymentinfo(2), CheckAmount)
                                    ' The lockbox code comes from the client and bank of the GL
                                    ' account.
                                    Dim lockboxCode = GetLockbox(ClientID:=glAccount.ClientID, bankID:=glAccount.Bank.BankID)
                                    Dim postedDate As Date = Common_Objects.CommonFunctions.GetCheckClearedDate(glAccount.AccountID, paymentinfo(1), CheckAmount, Globals.DT)
                                    ' Date.MinValue from GetCheckClearedDate means the bank has
                                    ' not posted the check. V1 stops here, while the V2 path below
                                    ' falls back to the posting date.
                                    If postedDate = Date.MinValue Then
                                        XtraMessageBox.Show(String.Format("Check number {0} has not been posted by the bank yet.", paymentinfo(1)),
                                                                                    "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If
                                    Dim checksList = New List(Of Integrations.Banking.CheckImage)
                                    ' A Nothing image leaves e.Result unset without any message.
                                    Dim apCheckImage = bankingIntegrationApi.GetApCheckImage(integrationPartner.CustomerId, lockboxCode, glAccount.BankAccountNumber, postedDate, paymentinfo(1))
                                    If apCheckImage IsNot Nothing Then
                                        checksList.Add(apCheckImage)
                                        e.Result = checksList
                                    End If
                                Catch ex As Exception
                                    XtraMessageBox.Show(String.Format("Error getting check image for the selected check number."), "Error Downloading Check Image",
                         MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            ElseIf glAccount.Bank.IsBankIntegrationV2() Then
                                ' These provider, lockbox, client-name and settings lookups sit
                                ' outside the Try, so an exception from them is not caught by the
                                ' handler below.
                                Dim bankProvider = GetBankAccountProvider(glAccount.Bank.BankID, DT, False)
                                Dim lockboxCode = GetLockbox(ClientID:=glAccount.ClientID, bankID:=glAccount.Bank.BankID)
                                Dim clientName = GetClientNameFromClientID(glAccount.ClientID, DT)
                                Dim mgmtCoSettings = GetMgmtCoSetting(DT)

                                Dim paymentinfo As New List(Of String)
                                GetPaymentInfo(iNull(CurrentDataRow("TransactionID")), paymentinfo)
                                Dim CheckAmount As Decimal
                                Decimal.TryParse(paymentinfo(2), CheckAmount)

                                Try
                                    Dim clearedDate As Date = Common_Objects.CommonFunctions.GetCheckClearedDate(glAccount.AccountID, paymentinfo(1), CheckAmount, Globals.DT)
                                    ' Uses the cleared date when one exists. If
                                    ' GetCheckClearedDate returns Date.MinValue, the row's
                                    ' PostingDate is sent instead.
                                    Dim _date As Date = If(clearedDate = Date.MinValue, CDate(CurrentDataRow("PostingDate")), clearedDate)

                                    Dim integrationPartner As BankIntegrationPartner = GetBankIntegrationPartner(glAccount.Bank.BankID)
                                    ' The row's TransactionID is converted to a string because the
                                    ' request takes text.
                                    Dim transactionId As String = CurrentDataRow("TransactionID")
                                    ' For partner id 13, the GL transaction id is replaced by the
                                    ' auto-reconciliation transaction id found by account and
                                    ' check number.
                                    If integrationPartner.IntegrationPartnerId = 13 Then
                                        ' Western Alliance custom AR entries
                                        transactionId = GetAutoReconciliationTransactionId(glAccount.AccountID, paymentinfo(1), DT)
                                    End If

                                    ' The date is sent as yyyy-MM-dd text: a four-digit year
                                    ' followed by a zero-padded month and day. ClientId and
                                    ' ClientSecret come from the partner record, and CustomerId
                                    ' comes from the GL account's ClientID.
                                    Dim checkImagesRequest As New Caliber.BankingIntegration.Models.CheckImagesRequest With {
                                        .CheckNumber = paymentinfo(1),
                                        .Date = _date.ToString("yyyy-MM-dd"),
                                        .RoutingNumber = glAccount.Bank.CheckRoutingNumber,
                                        .ManagementCode = glAccount.Bank.MgmtCoID,
                                        .BankAccountNumber = glAccount.BankAccountNumber,
                                        .TransactionId = transactionId,
                                        .AssociationCode = lockboxCode,
                                        .ShortName = glAccount.Bank.ShortName,
                                        .ClientId = integrationPartner.ClientId,
                                        .ClientSecret = integrationPartner.ClientSecret,
                                        .ManagementCompanyName = mgmtCoSettings.Name,
                                        .CustomerId = glAccount.ClientID,
                                        .CustomerName = clientName
                                    }
                                    ' Task.Run with .Result blocks this worker thread until the
                                    ' async call finishes. A failure surfaces as an
                                    ' AggregateException and is caught by the Catch below.
                                    Dim response As Caliber.BankingIntegration.Models.CheckImagesResponse = Task.Run(Async Function() Await Caliber.BankingIntegration.BankIntegration.GetApCheckImageAsync(bankProvider, checkImagesRequest)).Result
                                    Dim checksList = New List(Of Integrations.Banking.CheckImage)
                                    ' A Nothing response ends the work with no result and no
                                    ' message.
                                    If response IsNot Nothing Then
                                        ' The comparison is case-sensitive, so only the exact text
                                        ' "PDF" takes the viewer path. Any other file type is
                                        ' decoded as bitmaps.
                                        If response.FileType <> "PDF" Then
                                            checksList.Add(New Integrations.Banking.CheckImage() With {
                                             .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(response.FrontImage),
                                             .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(response.BackImage)
                                            })
                                            e.Result = checksList
                                        Else
                                            ' PDF content is opened with ShowPDFFile, front then
                                            ' back. e.Result stays unset, so no bitmap list is
                                            ' returned.
                                            ShowPDFFile(response.FrontImage)
                                            ShowPDFFile(response.BackImage)
                                        End If
                                    End If
                                Catch ex As Exception
                                    ' Every failure in the request, including the wrapped async
                                    ' exception, produces this one message citing the check
                                    ' number.
                                    XtraMessageBox.Show(String.Format("Error getting check image for check number {0}.", paymentinfo(1)), "Error Downloading Check Image",
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            End If
                        End If
                End Select
        End Select

    End Sub

End Class
