' Loads one payment by ID through the LoadPayment stored procedure into curPayment, fills the
' details, and then sets the visibility and enabled state of the cleared-check and stop-payment
' buttons. The rule for the buttons depends on which bank family owns the payment's GL account.
' State is shared across loads through three fields: curPayment, which the Payment property
' exposes; the talbero client, built once and then reused; and the bAllowStopPayment flag. Both
' methods log entry and elapsed time around their work. IsBankIsBis2 reports whether the account's
' bank has a bank account provider.
Imports APApplicationLayer
Imports APClasses
Imports ZalnoTia
Imports APVendorManagement.Interfaces
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.Enums
Imports Serilog
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Wraps curPayment, the same field that LoadPayment sets; assigning a payment here only stores
    ''' it and leaves the buttons unchanged.
    ''' </summary>
    Public Property Payment As Payment
        Get
            Return curPayment
        End Get
        Set(ByVal value As Payment)
            curPayment = value
        End Set
    End Property

    ''' <summary>
    ''' Entry and timing are logged around the whole load; the Finally block records elapsed time
    ''' even when the load throws.
    ''' </summary>
    Public Sub LoadPayment(ByVal pID As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", {pID}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet, strErr, strSQL As String
            strErr = ""
            strSQL = ""

            ' The result table is named P so the loop below can read it by that name.
            strSQL = "EXEC LoadPayment " & AlmeVo.xNullFunctions.iNull(pID, 1, True)
            Globals.DT.SelectFill(strSQL, "P", ds, strErr)

            ' Only the first row is used because of the Exit For at the end of the body; if no row
            ' comes back, curPayment and the buttons keep their state from the previous load.
            For Each r As DataRow In ds.Tables("P").Rows
                curPayment = New Payment(r, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID)
                If Not curPayment Is Nothing Then
                    ' Details are loaded before any of the button rules run.
                    LoadPaymentDetails()

                    ' The bank checks are tried in order and the first match wins; every branch
                    ' also requires a Check or LegacyCheck payment, and anything else hides both
                    ' buttons.
                    If Common_Objects.CommonFunctions.BankIsQUAVENO(curPayment.PaymentGLAccountID1, False) And (curPayment.PaymentType1 = PaymentTypes.Check Or curPayment.PaymentType1 = PaymentTypes.LegacyCheck) Then
                        ' The QUAVENO client is created once and reused on later loads. If its
                        ' constructor throws, talbero stays Nothing, the error is logged and
                        ' both buttons are hidden.
                        If talbero Is Nothing Then
                            Dim TALBEROIapiPath As String = ""
                            Dim TALBEROIapiUser As String = ""
                            Dim TALBEROIapiPassword As String = ""
                            Common_Objects.CommonFunctions.GetPPBIAPIInfo(1, curPayment.PaymentGLAccountID1, TALBEROIapiPath, TALBEROIapiUser, TALBEROIapiPassword)
                            Try
                                talbero = New QUAVENO.Integration(TALBEROIapiPath, TALBEROIapiUser, TALBEROIapiPassword)
                            Catch ex As Exception
                                _logger.Error(ex, $"Unable to create the bank client while loading payment {curPayment.PaymentID}")
                                btnViewClearedCheck.Visible = False
                                btnStopPayment.Visible = False
                            End Try
                        End If
                        If talbero Is Nothing Then
                        Else
                            ' Criteria order is account number, check number, then amount; the
                            ' amount is added to a List(Of String), so it goes in as text.
                            Dim oCriterion As New List(Of String)
                            oCriterion.Add(GetBankAccountNumber(curPayment.PaymentGLAccountID1))
                            oCriterion.Add(curPayment.CheckNumber)
                            oCriterion.Add(curPayment.Amount)
                            ' The role only decides the starting state of stop payment; the
                            ' availability check below can still disable it, while
                            ' bAllowStopPayment stays True.
                            If gUsr.CheckRoleProperty("Allow Stop Payment", True) Then
                                bAllowStopPayment = True
                                btnStopPayment.Enabled = True
                            Else
                                btnStopPayment.Enabled = False
                            End If
                            ' If the check is found, stop payment is disabled whatever the role;
                            ' if it is not found, view cleared check is disabled instead.
                            If talbero.IsAPCheckAvailable(oCriterion) Then
                                btnStopPayment.Enabled = False
                            Else
                                btnViewClearedCheck.Enabled = False
                            End If
                            btnViewClearedCheck.Visible = True
                            btnStopPayment.Visible = True
                        End If

                    ElseIf Common_Objects.CommonFunctions.BankIsELMENIA(curPayment.PaymentGLAccountID1) And (curPayment.PaymentType1 = PaymentTypes.Check Or curPayment.PaymentType1 = PaymentTypes.LegacyCheck) Then
                        ' Both buttons start visible but disabled, and each one is enabled only by
                        ' the conditions that follow.
                        Dim avidpop As ZalnoTia.AllianceAPI = GetAllianceFromDb()
                        Dim bTrxnIDfound As Boolean
                        btnViewClearedCheck.Visible = True
                        btnStopPayment.Visible = True
                        btnViewClearedCheck.Enabled = False
                        btnStopPayment.Enabled = False
                        ' With a transaction ID, viewing is enabled only when the check image
                        ' actually exists.
                        If curPayment.ELMENIATransactionID Then
                            bTrxnIDfound = True
                            If avidpop.ApCheckImageExists(GetBankAccountNumber(curPayment.PaymentGLAccountID1), curPayment.Amount, curPayment.PaymentDate, curPayment.CheckNumber, curPayment.ELMENIATransactionID) Then
                                btnViewClearedCheck.Enabled = True
                            End If
                        End If
                        ' Stop payment needs all four of: no stop issued yet, the role allows it,
                        ' no transaction ID, and viewing still disabled. For example, a payment
                        ' that has a transaction ID but no image keeps stop payment disabled.
                        If Not curPayment.StopPaymentIssued And gUsr.CheckRoleProperty("Allow Stop Payment", True) And bTrxnIDfound = False And btnViewClearedCheck.Enabled = False Then
                            bAllowStopPayment = True
                        End If
                        btnStopPayment.Enabled = bAllowStopPayment
                    ElseIf Common_Objects.CommonFunctions.BankIsUnion(curPayment.PaymentGLAccountID1) And (curPayment.PaymentType1 = PaymentTypes.Check Or curPayment.PaymentType1 = PaymentTypes.LegacyCheck) Then
                        ' For this bank, stop payment is hidden rather than disabled when not
                        ' allowed, while view cleared check is always shown.
                        bAllowStopPayment = Not curPayment.StopPaymentIssued And gUsr.CheckRoleProperty("Allow Stop Payment", True)
                        btnStopPayment.Visible = bAllowStopPayment
                        btnViewClearedCheck.Visible = True
                    ElseIf Common_Objects.CommonFunctions.IsBankIntegrationPartner(curPayment.PaymentGLAccountID1) And (curPayment.PaymentType1 = PaymentTypes.Check Or curPayment.PaymentType1 = PaymentTypes.LegacyCheck) Then
                        Dim acct = Common_Objects.CommonFunctions.GetAccount(curPayment.PaymentGLAccountID1, Globals.DT)

                        ' A missing account or bank leaves the loop and keeps the buttons exactly
                        ' as they were before this load.
                        If acct Is Nothing OrElse acct.Bank Is Nothing Then
                            Exit For
                        End If
                        If (acct.Bank.IsBankIntegrationV1) Then
                            ' The partner is looked up for the ap_check_image capability of the
                            ' account's bank.
                            Dim integrationPartner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(acct.Bank.BankID, "ap_check_image")

                            Dim integratedBank As Integrations.Banking.IIntegratedBank
                            Try
                                integratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(integrationPartner)
                            Catch ex As Exception
                                _logger.Error(ex, $"Unable to resolve the bank integration partner while loading payment {curPayment.PaymentID}")

                                btnViewClearedCheck.Visible = False
                                btnStopPayment.Visible = False
                                Exit For
                            End Try
                            Dim lockbox = Common_Objects.CommonFunctions.GetLockbox(acct.ClientID, acct.Bank.BankID)
                            Dim clearedDate = Common_Objects.CommonFunctions.GetCheckClearedDate(acct.AccountID, curPayment.CheckNumber, curPayment.Amount, Globals.DT)

                            btnViewClearedCheck.Visible = True
                            btnStopPayment.Visible = True

                            ' DateTime.MinValue means no cleared date was found, so both buttons
                            ' are hidden and the rest of this branch is skipped.
                            If (clearedDate = DateTime.MinValue) Then
                                btnViewClearedCheck.Visible = False
                                btnStopPayment.Visible = False
                                Exit For
                            End If

                            Try
                                ' If this call throws, viewing is disabled; with the role granted,
                                ' stop payment then becomes enabled, because it mirrors viewing.
                                btnViewClearedCheck.Enabled = integratedBank.HasApCheckImage(integrationPartner.CustomerId, lockbox, acct.BankAccountNumber, clearedDate, curPayment.CheckNumber)
                            Catch ex As Exception
                                _logger.Error(ex, $"Error checking for a cleared check image while loading payment {curPayment.PaymentID}")
                                btnViewClearedCheck.Enabled = False
                            End Try

                            ' Stop payment is enabled exactly when no check image is viewable, and
                            ' only if the role allows it.
                            If gUsr.CheckRoleProperty("Allow Stop Payment", True) Then
                                bAllowStopPayment = Not btnViewClearedCheck.Enabled
                                btnStopPayment.Enabled = Not btnViewClearedCheck.Enabled
                            Else
                                btnStopPayment.Enabled = False
                            End If

                        ElseIf (acct.Bank.IsBankIntegrationV2) Then
                            ' This follows the same rule as the Union branch: stop payment is
                            ' visible only when no stop has been issued and the role allows it.
                            bAllowStopPayment = Not curPayment.StopPaymentIssued And gUsr.CheckRoleProperty("Allow Stop Payment", True)
                            btnStopPayment.Visible = bAllowStopPayment
                            btnViewClearedCheck.Visible = True
                        End If
                    Else
                        btnViewClearedCheck.Visible = False
                        btnStopPayment.Visible = False
                    End If
                End If
                Exit For
            Next

        Catch ex As Exception
            ' The fault is logged first, then the original exception is rethrown with its stack
            ' intact.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the account's bank has a bank account provider; a missing account or bank,
    ''' or any error during the lookup, gives False.
    ''' </summary>
    Private Function IsBankBis2(ByVal accountId As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Payment Viewer.View Payment Details", {accountId}, False)
        Dim sw = Stopwatch.StartNew()

        Try
            Try
                Dim acct = Common_Objects.CommonFunctions.GetAccount(accountId, Globals.DT)
                ' The null-conditional operator covers a missing account as well as an account
                ' without a bank.
                If acct?.Bank IsNot Nothing Then
                    Return Common_Objects.CommonFunctions.GetBankAccountProvider(acct.Bank.BankID, Globals.DT, False) IsNot Nothing
                End If
                Return False
            Catch ex As Exception
                Return False
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Elapsed time is logged on every return path, including both early False results.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try
    End Function

End Class
