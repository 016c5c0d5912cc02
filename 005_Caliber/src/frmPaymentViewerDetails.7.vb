' Handles the stop-payment action of the payment details form. After a permission check, a reason
' prompt and a confirmation, it picks one bank route for the loaded payment and then records the
' stop through the StopPayment stored procedure. The routes are tried in order: the V1 integration
' partner path, then the V2 account provider path, then two account-specific bank checks that
' apply only to electronic or undefined payment types. A private helper builds the API client used
' by the last route from stored credentials. Both methods read the form's curPayment and DT
' members and use the same MethodTimeLogger enter, fault and elapsed-time pattern.
Imports APClasses
Imports Integrations
Imports Integrations.BankIntegration
Imports Integrations.BankIntegration.Interfaces
Imports Integrations.Banking
Imports Integrations.Banking.QUAVENO
Imports Integrations.Resources
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports LoggingService
Imports DevExpress.XtraEditors
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base.Models

Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

#Region "DECLARATIONS"

    Private Delegate Sub DEL_Close()

#End Region

#Region "EVENTS"
    Private Sub btnStopPayment_Click(sender As Object, e As EventArgs) Handles btnStopPayment.Click
        ' Enter records the call with its arguments, and the stopwatch covers the whole handler.
        ' The Finally block logs elapsed milliseconds whether the handler ends normally, leaves
        ' early through Exit Sub, or throws.
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sReason As String
            Dim sMsg As String
            Dim dynacct As Common_Objects.Account
            Dim bIsBankInt As Boolean?

            ' The permission gate runs before any prompt, so a user without the setting never
            ' reaches the reason box or any bank call.
            If bAllowStopPayment = False Then
                MsgBox("The current user setting do not allow the usage of this function.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sReason = ""
            sMsg = ""

            ' InputBox returns an empty string on Cancel, so the default is a single space.
            ' Pressing OK without typing yields " " and continues, while Cancel yields "" and
            ' stops at the next check.
            sReason = InputBox("What is the reason for this stop payment?", "Stop Payment Reason", " ")

            If sReason = "" Then
                'Nothing was entered so nothing will happen.
                Exit Sub
            End If

            Dim ans As DialogResult = XtraMessageBox.Show("Are you sure you want to send a stop payment to the bank?", "Confirm Action", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = DialogResult.No Then Exit Sub

            ' This guard runs after both prompts. Every later step dereferences curPayment, so
            ' this is the last point where a missing payment exits with a message instead of an
            ' exception.
            If curPayment Is Nothing Then
                XtraMessageBox.Show("Cannot request a stop payment because a payment is not loaded.", "Action Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The account may be Nothing. The null-conditional calls below then turn the flags
            ' into Nothing rather than throwing.
            dynacct = GetAccount(curPayment.PaymentGLAccountID1, DT)
            ' first check if the bank is integrating with caliber 
            bIsBankInt = dynacct?.Bank?.IsBankIntegrationV1()
            ' And and AndAlso share precedence and evaluate left to right, so the partner check
            ' and the payment-type check run first. If they pass and the V1 flag is Nothing, the
            ' result is Nothing, which If treats as False.
            bIsBankInt = IsBankIntegrationPartner(curPayment.PaymentGLAccountID1) And
                (curPayment.PaymentType1 = Enums.PaymentTypes.ElectronicPayment Or curPayment.PaymentType1 = Enums.PaymentTypes.Undefined) AndAlso bIsBankInt
            If bIsBankInt Then
                ' if bank integration check wether stop payment should be sent to platform and then to the bank or
                ' directly to the bank without going through the platform
                If dynacct Is Nothing Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' get the bank partner 
                Dim bankPartner As BankIntegrationPartner = GetBankIntegrationPartner(dynacct.Bank.BankID)
                If bankPartner Is Nothing Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' get the bank integration instance from the factory 
                Dim bankImplementation As IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankPartner)
                ' A Nothing implementation from the factory stops the handler before any bank call
                ' is made.
                If bankImplementation Is Nothing Then
                    XtraMessageBox.Show("Bank is not configured as an integration partner.", "Bank Configuration Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' get the lockbox info
                Dim sLockbox As String = GetLockbox(curPayment.ClientID, dynacct.Bank.BankID)
                Try
                    ' An exception from the V1 call is shown and ends the handler, so the stored
                    ' procedure below runs only if this call returns normally.
                    bankImplementation.
                                    StopPayment(bankPartner.CustomerId, sLockbox, "DD", curPayment.Amount, dynacct.BankAccountNumber,
                                                curPayment.PaymentDate, curPayment.CheckNumber, curPayment.PayeeName)
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try
            Else
                ' This branch is reached when any V1 condition fails. The flag is recomputed from
                ' the V2 check alone, so this route does not look at the payment type.
                bIsBankInt = dynacct?.Bank?.IsBankIntegrationV2()
                If bIsBankInt Then
                    ' STOP PAYMENT 
                    ' if bank integration check wether stop payment should be sent to platform and then to the bank or
                    ' directly to the bank without going through the platform 
                    ' if BankIntegrationV2 don't await it is not needed and would create a deadlock
                    Try
                        ' All request inputs are gathered inside the Try, so a failed lookup is
                        ' reported through the same error box as the bank call.
                        Dim customerName = GetClientNameFromClientID(curPayment.ClientID, DT)
                        Dim mgmtCoSetting As MgmtCoSetting = GetMgmtCoSetting(DT)
                        Dim bankPartner As BankIntegrationPartner = GetBankIntegrationPartner(dynacct.Bank.BankID)
                        Dim bankAccountProvider = GetBankAccountProvider(dynacct.Bank.BankID, DT, False)
                        Dim bankAccountNumber = GetBankAccountNumberFromAccountID(dynacct.AccountId, DT)
                        Dim lockbox = GetLockbox(dynacct.ClientID, dynacct.Bank.BankID)

                        ' CustomerReferenceId carries the payment ID and Reason carries the user's
                        ' text. ClientId and ClientSecret come from the partner record, while
                        ' CustomerId is the payment's client.
                        Dim stopPaymentRequest = New BankingIntegration.Models.StopPaymentRequest With {
                            .BankAccountNumber = bankAccountNumber,
                            .Amount = curPayment.Amount,
                            .CheckNumber = curPayment.CheckNumber,
                            .CheckDate = curPayment.PaymentDate,
                            .Payee = curPayment.PayeeName,
                            .Reason = sReason,
                            .CustomerReferenceId = curPayment.PaymentID,
                            .AssociationCode = lockbox,
                            .ClientId = bankPartner.ClientId,
                            .ClientSecret = bankPartner.ClientSecret,
                            .ManagementCompanyName = mgmtCoSetting.Name,
                            .CustomerId = curPayment.ClientID,
                            .CustomerName = customerName
                        }
                        ' Task.Run executes StopPayment on a thread-pool thread, whose
                        ' continuations do not need the blocked UI thread. Reading Result waits
                        ' for completion and wraps any failure in an AggregateException.
                        Dim bankKey As String = Task.Run(Function() bankAccountProvider.StopPayment(stopPaymentRequest)).Result.BankKey
                        ' A missing or empty BankKey counts as failure. The thrown Exception is
                        ' not an AggregateException, so the general catch below shows its message.
                        If String.IsNullOrEmpty(bankKey) Then
                            Throw New Exception(
                "The request to stop payment was sent to the bank, but Caliber did not receive confirmation of receipt.")
                        End If
                    Catch agg As AggregateException
                        ' The inner exception holds the provider's own error, which is more
                        ' specific than the wrapper's message. The wrapper message is used only
                        ' when no inner exception exists.
                        If agg.InnerException IsNot Nothing Then
                            XtraMessageBox.Show(agg.InnerException.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        XtraMessageBox.Show(agg.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Catch ex As Exception
                        XtraMessageBox.Show(ex.Message, "Error Stopping Payment", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                ElseIf (BankIsQUAVENO(curPayment.PaymentGLAccountID1, False) And (curPayment.PaymentType1 = Enums.PaymentTypes.ElectronicPayment Or curPayment.PaymentType1 = Enums.PaymentTypes.Undefined)) Then
                    'The bank is integrated with QUAVENO, send the stop payment there.

                    If talbero.StopPayment(GetBankAccountNumberFromAccountID(curPayment.PaymentGLAccountID1, DT), CInt(curPayment.CheckNumber), curPayment.PaymentDate, curPayment.Amount, sReason, sMsg) = False Then
                        ' The failure text is whatever sMsg holds after the call; it starts empty.
                        ' A non-numeric check number makes CInt throw before this point, and that
                        ' exception reaches the outer handler, which logs and rethrows it.
                        XtraMessageBox.Show("Stop payment request failed for the following reason: " & sMsg, "Stop Payment Request Failed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                ElseIf (BankIsELMENIA(curPayment.PaymentGLAccountID1) And (curPayment.PaymentType1 = Enums.PaymentTypes.ElectronicPayment Or curPayment.PaymentType1 = Enums.PaymentTypes.Undefined)) Then
                    'The bank is integrated with ELMENIA, send the stop payment there.
                    Try
                        ' An error in building the client or in the stop call is caught here and
                        ' ends the handler before anything is posted.
                        Dim alliance As ZalnoTia.AllianceAPI = GetAllianceFromDb()
                        alliance.StopPayment(GetBankAccountNumberFromAccountID(curPayment.PaymentGLAccountID1, DT), Convert.ToInt32(curPayment.Amount), curPayment.CheckNumber, curPayment.PaymentDate, curPayment.PayeeName, sReason)
                    Catch ex As Exception
                        XtraMessageBox.Show("Stop payment request failed for the following reason: " & ex.Message, "Stop Payment Request Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                End If
            End If

            ' Execution reaches this point after a bank route succeeds, or directly when no route
            ' matched. params(2) declares three slots, indexes 0 to 2, one for each procedure
            ' parameter.
            Dim params(2) As System.Data.OleDb.OleDbParameter
            Dim errorString As String = ""

            params(0) = New OleDb.OleDbParameter("@PaymentID", iNull(curPayment.PaymentID, 1, True))
            params(1) = New OleDb.OleDbParameter("@Reason", sReason)
            params(2) = New OleDb.OleDbParameter("@EmployeeID", iNull(SharedObjects.Globals.gUsr.RefID, 1, True))

            Try
                ' ExecuteSP reports failure through its return value and errorString. Throwing
                ' here routes that failure into the catch below.
                If Not DT.ExecuteSP("[StopPayment]", params, errorString) Then
                    Throw New Exception(errorString)
                End If
            Catch ex As Exception
                ' A posting failure is only reported. Execution continues, so the button is still
                ' disabled and the success message still appears.
                XtraMessageBox.Show("The bank accepted the stop payment request, but an error occurred while posting it to Caliber.", "Error Posting Stop Payment", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try


            ' Disabling the button keeps this form from sending a second stop request for the same
            ' payment.
            btnStopPayment.Enabled = False

            XtraMessageBox.Show("Stop payment request was successfully sent to the bank.", "Stop Payment Request Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Errors not handled by the inner catches, such as a failed lookup outside them, are
            ' logged here and rethrown to the event's caller.
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub
#End Region

#Region "FUNCTIONS"
    ''' <summary>
    ''' Builds an Alliance API client from the credentials GetAABAPIInfo returns for the payment's
    ''' GL account. It throws with the procedure's error text if ELMENIA_GetPaymentInfo fails, so the
    ''' caller's catch reports it.
    ''' </summary>
    Private Function GetAllianceFromDb() As ZalnoTia.AllianceAPI
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim params(0) As System.Data.OleDb.OleDbParameter
            Dim ds As New DataSet
            Dim errorString As String = ""
            ' The payment ID is the procedure's only parameter, passed as an Integer input.
            params(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, curPayment.PaymentID, "@PaymentID", ParameterDirection.Input, 0)

            ' ExecuteSPFill loads the result into a table named PI inside ds. The loop below reads
            ' the table by that name.
            If DT.ExecuteSPFill("ELMENIA_GetPaymentInfo", params, "PI", ds, errorString) = False Then
                Throw New Exception(errorString)
            Else
                Dim sUserID As String = ""
                Dim sPassword As String = ""

                For Each dr As DataRow In ds.Tables("PI").Rows
                    Dim lBankAcctNum As Long = lNull(dr("BankAccountNumber"), 0, True, Nothing)
                    Dim iCheckNumber As Integer = iNull(dr("CheckNumber"), 0, True)
                    Dim dPostedDate As Date = dNull(dr("PostedDate"), 0, True)
                    Dim decAmount As Decimal = decNull(dr("TransactionAmount"), 0, True, Nothing)
                    Dim lTraceNumber As Long = lNull(dr("TraceNumber"), 0, True, Nothing)
                Next

                ' Both credential strings start empty and are passed to GetAABAPIInfo with the
                ' payment's GL account before the client is built from them.
                GetAABAPIInfo(1, curPayment.PaymentGLAccountID1, sPassword, sUserID)

                ' The client also receives the current user's RefID, the same value sent as
                ' EmployeeID when the stop payment is posted.
                Return New ZalnoTia.AllianceAPI(sPassword, sUserID, SharedObjects.Globals.gUsr.RefID)

            End If
        Catch ex As Exception
            ' As in the click handler, faults are logged and then rethrown, so the ELMENIA
            ' branch's catch shows the message to the user.
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Function
#End Region

End Class
