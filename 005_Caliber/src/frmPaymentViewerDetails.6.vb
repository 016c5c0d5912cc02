' Fetches the front and back images of a paid accounts-payable check on a background worker and
' shows them in a check viewer form. The DoWork handler picks one bank-specific route from the
' payment's GL account. It reads account, check and amount details from the database and from the
' bank service, then hands a list of CheckImage objects back through e.Result. RunWorkerCompleted
' closes the shared status form and opens the viewer only when a list arrived. The first route
' never sets e.Result; instead its integration object raises events that close the status form
' through a cross-thread helper and set a not-found flag.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports APClasses.APFunctions
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml.Serialization
Imports com.mysmartstreet.www
Imports DevExpress.RichEdit.Model
Imports Integrations.Banking
Imports Caliber.BankingIntegration
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base.Models
Imports DevExpress.Charts.Model
Imports System.Threading.Tasks
Imports SharedObjects
Imports AlmeVo
Imports Common_Objects


Partial Public Class frmPaymentViewerDetails
    Inherits XtraForm

#Region " TALBERO I "
    ''' <summary>
    ''' Runs on the BackgroundWorker thread, so any exception rethrown from here is stored by the
    ''' worker in e.Error for the completed handler rather than reaching the UI.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwViewCheck.DoWork
        ' Each method here wraps its body the same way: it starts a timer, logs entry, logs and
        ' rethrows any fault, and logs the elapsed time in Finally, so timing is recorded even
        ' when the method fails.
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Try
            ' The bank tests run in order and only the first match runs. A GL account that matches
            ' none leaves e.Result Nothing, so no viewer opens and no message is shown.
            If CommonFunctions.BankIsQUAVENO(curPayment.PaymentGLAccountID1(), False) Then
                Dim APIUrl As String = ""
                Dim APIKey As String = ""
                Dim APISecret As String = ""
                CommonFunctions.GetPPBIAPIInfo(1, curPayment.PaymentGLAccountID1, APIUrl, APIKey, APISecret)
                ' Both key and secret must be present. Otherwise the QUAVENO branch does nothing and
                ' e.Result stays unset.
                If APIKey <> "" And APISecret <> "" Then
                    ' Arguments go in the order account number, check number, amount, and Amount
                    ' is added as its string form.
                    Dim oArgs As New List(Of String)
                    oArgs.Add(GetBankAccountNumber(curPayment.PaymentGLAccountID1))
                    oArgs.Add(curPayment.CheckNumber)
                    oArgs.Add(curPayment.Amount)

                    ' The integration is kept in the form-level talbero field rather than a local
                    ' so that its CancelWaitThread and ItemNotFound events reach the handlers
                    ' further down.
                    talbero = New QUAVENO.Integration(APIUrl, APIKey, APISecret)
                    talbero.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.AccountsPayable, curPayment.PaymentID, bDemoMode, oArgs)
                End If

            ElseIf CommonFunctions.BankIsELMENIA(curPayment.PaymentGLAccountID1) Then
                Dim APIKey As String = ""
                Dim APIUrl As String = ""

                Dim aAPParam As OleDbParameter() = New ArrayList() _
                    From {BuildParam.BuildParam(OleDbType.Integer, curPayment.PaymentID, "@PaymentID")}.ToArray(GetType(OleDbParameter))
                Dim oDs As New DataSet
                Dim sErrMsg As String = ""

                ' If the stored procedure fails, the user sees its error text and the method
                ' returns without a result.
                If DT.ExecuteSPFill("ELMENIA_GetPaymentInfo", aAPParam, "PI", oDs, sErrMsg) = False Then
                    MsgBox(sErrMsg, MsgBoxStyle.Information, "Caliber")
                    Exit Sub
                End If

                Dim bmFront As Bitmap = Nothing
                Dim bmBack As Bitmap = Nothing
                Dim lBankAccountNumber As Long
                Dim iCheckNumber As Integer
                Dim dtPostedDate As Date
                Dim decTransactionAmount As Decimal
                Dim lTraceNumber As Long

                ' Every row overwrites the same variables, so only the last row's values are used.
                ' With no rows they stay at their defaults (zero and the Date default) and are
                ' still passed to the image call.
                For Each r As DataRow In oDs.Tables("PI").Rows
                    lBankAccountNumber = xNullFunctions.lNull(r("BankAccountNumber"))
                    iCheckNumber = xNullFunctions.iNull(r("CheckNumber"))
                    dtPostedDate = xNullFunctions.dNull(r("PostedDate"))
                    decTransactionAmount = xNullFunctions.decNull(r("TransactionAmount"))
                    lTraceNumber = xNullFunctions.lNull(r("TraceNumber"))
                Next

                CommonFunctions.GetAABAPIInfo(1, curPayment.PaymentGLAccountID1, APIUrl, APIKey)
                Dim aa As New ZalnoTia.AllianceAPI(APIUrl, APIKey, SharedObjects.Globals.gUsr.RefID)
                If aa.ViewCheckImage(lBankAccountNumber, decTransactionAmount, dtPostedDate, iCheckNumber, lTraceNumber, bmFront, bmBack, sErrMsg) = False Then
                    ' A failure that comes back with no error text still gets a fixed message, so
                    ' the user never sees an empty box.
                    If sErrMsg = "" Then
                        sErrMsg = "Unable to retrieve check image from ConnectLive!"
                    End If

                    MsgBox(sErrMsg, MsgBoxStyle.Exclamation, "Check Image Not Available")
                    Exit Sub
                End If

                ' A one-element list is built because RunWorkerCompleted casts e.Result to a list
                ' of CheckImage.
                Dim lstAAImages As New List(Of Integrations.Banking.CheckImage)
                lstAAImages.Add(New Integrations.Banking.CheckImage() With {
                                .FrontOfCheck = bmFront,
                                .BackOfCheck = bmBack})
                e.Result = lstAAImages

            ElseIf CommonFunctions.BankIsUnion(curPayment.PaymentGLAccountID1) Then
                Dim iCheckNumber As Object
                Dim acc As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
                Dim UB As New BelteLin.com.mysmartstreet.www.HOADTS
                Dim aParam As OleDbParameter() = New ArrayList() _
                    From {BuildParam.BuildParam(OleDbType.Integer, acc.AccountID, "@AccountID")}.ToArray(GetType(OleDbParameter))
                Dim resultsDs As New DataSet
                Dim errMsg As String = ""

                If DT.ExecuteSPFill("GetUBBankInfo", aParam, "UB", resultsDs, errMsg) = False Then
                    MsgBox(errMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                Dim cUsn As String = ""
                Dim cPw As String = ""
                Dim cLock As String = ""

                ' As with the lookup above, the last row wins. With no rows the credentials and
                ' lockbox code stay empty and are passed to the service call unchanged.
                For Each r As DataRow In resultsDs.Tables("UB").Rows
                    cUsn = xNullFunctions.sNull(r("Username"))
                    cPw = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(r("Password")))
                    cLock = xNullFunctions.sNull(r("LockboxCode"))
                Next

                Dim ar As New List(Of String)
                ' GetPaymentInfo fills ar in the order account number, check number, amount. If no
                ' row matched, ar is empty and ar(1) throws; the outer Catch logs and rethrows
                ' that, so the completed handler shows its generic error.
                GetPaymentInfo(xNullFunctions.iNull(curPayment.GLTransactionID), ar)
                iCheckNumber = xNullFunctions.decNull(ar(1))

                Dim lFront() As Byte = New Byte() {}
                Dim lBack() As Byte = New Byte() {}
                Dim accountchecknumber As Decimal
                ' Despite its name, accountchecknumber holds the payment amount taken from ar(2),
                ' and a string that does not parse leaves it zero. Both the cleared-date lookup
                ' and the transaction match below use this amount.
                Decimal.TryParse(ar(2), accountchecknumber)
                Dim dClearedDate As DateTime = CommonFunctions.GetCheckClearedDate(acc.AccountID, ar(1), accountchecknumber, DT)
                Dim xml As String = UB.TranRq(cUsn, cPw, dClearedDate)
                Dim xs As New XmlSerializer(GetType(TranRqResp))
                Dim CheckImages As List(Of Integrations.Banking.CheckImage)
                Dim sMsg As String

                Using sr As New StringReader(xml)
                    ' Find returns the first transaction whose Amount equals the payment amount.
                    ' For example, with an amount of 250.00 and returned transactions of 100.00
                    ' and 250.00, the second is picked. Two checks of equal amount in the returned
                    ' list cannot be told apart here.
                    Dim gzTranRq As RqTransaction = CType(xs.Deserialize(sr), TranRqResp).Transactions.Find(Function(asx) asx.Amount = accountchecknumber)

                    If gzTranRq IsNot Nothing Then
                        sMsg = UB.GetCheckImageData(cUsn, cPw, gzTranRq.TransactionID, lFront, lBack)
                    Else
                        sMsg = "No image"
                    End If
                End Using

                CheckImages = New List(Of Integrations.Banking.CheckImage)

                ' The service status is compared to success without regard to case. Any other
                ' text, including the No image placeholder set above, leads to the missing-image
                ' message.
                If sMsg.ToLower.Equals("success") Then
                    CheckImages.Add(New Integrations.Banking.CheckImage() With {
                                    .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(lFront),
                                    .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(lBack)})
                    e.Result = CheckImages
                Else
                    ' Reports the check number, which came from
                    ' ar(1).
                    XtraMessageBox.Show("SmartStreet does not have an available image for Check Number " & iCheckNumber & ".", "Missing Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            ElseIf CommonFunctions.IsBankIntegrationPartner(curPayment.PaymentGLAccountID1()) Then
                Dim acc As Account = CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, DT)
                ' V1 is tested before V2. A bank flagged as neither leaves e.Result unset.
                If acc.Bank.IsBankIntegrationV1 Then
                    Dim checkClearedDate As DateTime
                    Dim lockbox As String
                    Dim ip As BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(acc.Bank.BankID(), "ap_check_image")
                    Dim checkImages As New List(Of Integrations.Banking.CheckImage)
                    Dim bi As Integrations.Banking.IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(ip)
                    lockbox = CommonFunctions.GetLockbox(acc.ClientID, acc.Bank.BankID)

                    checkClearedDate = CommonFunctions.GetCheckClearedDate(acc.AccountID, curPayment.CheckNumber, curPayment.Amount, DT)

                    ' Comparing a DateTime to Nothing tests for its default value, so a
                    ' cleared-date lookup that found nothing stops here with a not-yet-posted
                    ' message.
                    If checkClearedDate = Nothing Then
                        XtraMessageBox.Show($"Check number {curPayment.CheckNumber} has not been posted by the bank yet.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' This inner Try shows its own message and exits. A bank error here therefore
                    ' never reaches e.Error, and the completed handler shows no second message.
                    Try
                        Dim lstCheckImages As New List(Of Integrations.Banking.CheckImage)
                        Dim ci As Integrations.Banking.CheckImage = bi.GetApCheckImage(ip.CustomerId, lockbox, acc.BankAccountNumber, checkClearedDate, curPayment.CheckNumber)
                        ' A Nothing image leaves e.Result unset, so no viewer opens and no message
                        ' explains why.
                        If ci IsNot Nothing Then
                            lstCheckImages.Add(ci)
                            e.Result = lstCheckImages
                        End If
                    Catch ex As Exception
                        XtraMessageBox.Show($"Error getting check image for check number {curPayment.CheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                ElseIf acc.Bank.IsBankIntegrationV2 Then
                    Dim provider As Caliber.BankingIntegration.Clients.IBankAccountProvider
                    Dim lockbox As String
                    Dim clearedDate As DateTime
                    Dim checkImagesRequest As CheckImagesRequest
                    Dim checkImageResponse As CheckImagesResponse
                    Dim listOfCheckImages As List(Of Integrations.Banking.CheckImage)

                    provider = CommonFunctions.GetBankAccountProvider(acc.Bank.BankID, DT, False)
                    lockbox = CommonFunctions.GetLockbox(acc.ClientID, acc.Bank.BankID)
                    ' Unlike the V1 path, there is no check for a default cleared date here; such
                    ' a value would still be formatted and sent in the request.
                    clearedDate = CommonFunctions.GetCheckClearedDate(acc.AccountID, curPayment.CheckNumber, curPayment.Amount, DT)

                    Dim bankIntegrationPartner As BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(acc.Bank.BankID)
                    Dim transactionId As String = curPayment.GLTransactionID
                    Dim customerName As String = CommonFunctions.GetClientNameFromClientID(acc.ClientID, DT)
                    Dim managementCoSetting As MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(DT)

                    ' Only for the Foundation partner is the GL transaction ID replaced by an
                    ' auto-reconciliation transaction ID, looked up by account and check number.
                    If (bankIntegrationPartner.IntegrationPartnerID = Integrations.IntegrationPartners.Foundation) Then
                        transactionId = CommonFunctions.GetAutoReconciliationTransactionId(acc.AccountID(), curPayment.CheckNumber, DT)
                    End If

                    ' The cleared date is sent as a four-digit year, two-digit month and two-digit
                    ' day, separated by hyphens.
                    checkImagesRequest = New CheckImagesRequest() With {
                             .CheckNumber = curPayment.CheckNumber,
                             .[Date] = clearedDate.ToString("yyyy-MM-dd"),
                             .RoutingNumber = acc.Bank.CheckRoutingNumber,
                             .ManagementCode = acc.Bank.MgmtCoID(),
                             .BankAccountNumber = acc.BankAccountNumber(),
                             .AssociationCode = lockbox,
                             .ShortName = acc.Bank.ShortName(),
                             .TransactionId = transactionId,
                             .ClientId = bankIntegrationPartner.ClientId,
                             .ClientSecret = bankIntegrationPartner.ClientSecret,
                             .ManagementCompanyName = managementCoSetting.Name,
                             .CustomerId = acc.ClientID,
                             .CustomerName = customerName
                             }


                    Try
                        ' Task.Run with .Result blocks the worker thread until the async call
                        ' finishes. A failure surfaces as an AggregateException, which the Catch
                        ' below turns into a message, and a Nothing response leaves e.Result
                        ' unset.
                        checkImageResponse = Task.Run(Function() BankingIntegration.BankIntegration.GetApCheckImageAsync(provider, checkImagesRequest)).Result

                        listOfCheckImages = New List(Of Integrations.Banking.CheckImage)

                        If checkImageResponse IsNot Nothing Then
                            listOfCheckImages.Add(New Integrations.Banking.CheckImage() With {
                                            .FrontOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageResponse.FrontImage),
                                            .BackOfCheck = Integrations.Banking.CheckImage.ConvertToBitmap(checkImageResponse.BackImage)})

                            e.Result = listOfCheckImages
                        End If
                    Catch ex As Exception
                        XtraMessageBox.Show($"Error getting check image for check number {curPayment.CheckNumber}.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    ''' <summary>
    ''' Appends three strings per returned row, in the order account number, check number, amount;
    ''' the caller reads them by index 1 and 2. A failed query adds nothing and reports no error.
    ''' Extra rows append further triples, which the caller ignores.
    ''' </summary>
    Private Sub GetPaymentInfo(GLTransactionID As Integer, ByRef args As List(Of String))
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", New Object() {GLTransactionID, args}, False)
        Try
            Dim sSql As String = ""
            Dim resultsDs As New DataSet
            Dim errMsg As String = ""

            ' The transaction ID is joined into the EXEC text as the integer returned by iNull
            ' rather than passed as a parameter.
            sSql = "EXEC GetPaymentArgsFromGLTransactionID " & xNullFunctions.iNull(GLTransactionID, 1, True)
            If DT.SelectFill(sSql, "Args", resultsDs, errMsg) = True Then
                For Each r As DataRow In resultsDs.Tables("Args").Rows
                    args.Add(xNullFunctions.sNull(r("BankAccountNumber")))
                    args.Add(xNullFunctions.iNull(r("CheckNumber")))
                    args.Add(xNullFunctions.decNull(r("Amount")))
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    Private Sub bwViewCheck_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Try
            ' The status form is closed and disposed first, so it is gone before the modal viewer
            ' or the error box appears.
            If fStatus IsNot Nothing Then
                fStatus.Close()
                fStatus.Dispose()
            End If

            ' An empty result means the branch already reported the problem or found no image. In
            ' either case no viewer opens. A failed lookup is reported here.
            If e.Error IsNot Nothing Then
                XtraMessageBox.Show("Error getting check image.", "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf e.Result IsNot Nothing Then
                ' Result is read only in this branch, after Error was found to be Nothing, because
                ' reading Result on a completion that carries an error throws.
                Dim CheckImages = CType(e.Result, List(Of Integrations.Banking.CheckImage))
                ' The images are handed to frmCheck as an array and the viewer is shown modally,
                ' so this handler waits until the user closes it.
                Dim frm As New frmCheck(CheckImages.ToArray())
                frm.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    ''' <summary>
    ''' Closes the status form from any thread. When called off the form's thread it invokes itself
    ''' on that thread through a DEL_Close delegate, and that second pass takes the Else branch. It
    ''' only closes the form; disposal happens in the completed handler.
    ''' </summary>
    Private Sub StatusForm_THREADSAFE()
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", False)
        Try
            If fStatus IsNot Nothing Then
                If fStatus.InvokeRequired Then 'This should work but depends on the Parents being set by something Other than me do do it.
                    Dim MyDelegate As New DEL_Close(AddressOf StatusForm_THREADSAFE)
                    fStatus.Invoke(MyDelegate)
                Else
                    fStatus.Close()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the QUAVENO integration. The status form is closed through the thread-safe routine
    ''' because the event may not arrive on the form's thread.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", False)
        Try
            ' Cancellation is requested and the status form closed only while the worker is
            ' running, so an event that arrives after completion does nothing.
            If bwViewCheck IsNot Nothing AndAlso bwViewCheck.IsBusy Then
                bwViewCheck.CancelAsync()
                StatusForm_THREADSAFE()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    Private Sub talbero_ItemNotFound() Handles talbero.ItemNotFound
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", False)
        Try
            ' The worker is asked to stop and the status form is closed before bNoItemFound is
            ' set.
            CancelWaitThread()
            bNoItemFound = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub
#End Region

End Class
