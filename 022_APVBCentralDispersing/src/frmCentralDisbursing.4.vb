' Holds part of the central disbursing form: the click handlers that post central-disbursement
' check payments and print the checks, a resize handler that divides the form height among three
' stacked panels, and grid menu handlers that open reconciliation, prior reconciliation reports
' and a check register for the selected account. The preview handler gets a list of client
' collections and a transaction date from an event-raised dialog. For each collection it builds
' and posts one payment per item through the shared _invoiceEntry, then prints a check, with one
' pass to confirm the prints and reprint if needed. The handlers use the form's mDS,
' _invoiceEntry, mCDBankAccountID and LoadAccounts.
Imports AlmeVo
Imports APFunctions
Imports APClasses
Imports Abstracts
Imports Abstracts.AP.Invoice
Imports CommonObjects
Imports CommonClasses
Imports APBusiness
Imports Common_Objects
Imports Reports
Imports Common_Objects.APQueryHelpers
Imports APForms
Imports SharedObjects
Partial Public Class frmCentralDisbursing
  Inherits DevExpress.XtraEditors.XtraForm

#Region "Buttons"

  Private Sub btnPreviewPayments_Click(sender As Object, e As EventArgs) Handles btnPreviewPayments.Click
    ' Each handler here follows the same pattern: Enter records the call under the "AP.Central
    ' Disbursing" category, the outer Catch logs a Fault and rethrows, and the outer Finally logs
    ' the elapsed milliseconds.
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()
    Try
      ' This inner Catch shows any body error in a message box and does not rethrow it, so the
      ' outer Fault path only sees failures raised inside the inner Catch or Finally.
      Try

        Dim DT As New ArrayList
        Dim TransDate As Date
        Dim result As Integer
        ' The dialog handler fills DT with ClientAccountCollection items and sets TransDate; any
        ' result other than 1 ends the click with nothing posted.
        EventFactory.Factory.RaiseOpenCDPayment(mDS, DT, TransDate, result)

        If result = 1 Then
          Me.Cursor = Cursors.WaitCursor
          Application.DoEvents()

          Dim AListPayments As New ArrayList
          Dim AListCollections As New ArrayList
          Dim AListAPC As New ArrayList

          Dim PDialog As New PrintDialog()
          ' Cancelling the printer choice returns before anything is posted; the Finally below
          ' still resets the cursor.
          If PDialog.ShowDialog() = DialogResult.Cancel Then Me.Cursor = Cursors.Default : Application.DoEvents() : Return

          ' One CheckPrinting instance and the chosen PDialog printer settings are reused for both
          ' the first prints and any reprints.
          Dim APCheckPrint As New CheckPrinting(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID)

          For Each APC As ClientAccountCollection In DT
            Dim cdPayment As AP.Payments.PaymentABS
            Dim CCollection As AccountPaymentCollection = Nothing
            ' This flag is reset for each collection, so a check is printed only for collections
            ' where a post succeeded.
            Dim HasAtLeastOnePaymentBeenProcessed As Boolean = False
            Dim User As New Caliber.Models.General.UserConnection(Globals.DT.ConnectionString, Globals.DT.URL, CInt(Globals.DT.ConnectionType), gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL.ToString())
            Dim functionsBusiness As New LoadFunctionsBusiness(User)
            Dim helper As New Abstracts.General.ErrorHelperABS
            ' Both accounts are picked from the loaded payment GL list by fixed IDs;
            ' FirstOrDefault yields Nothing when an ID is absent, and the AccountID read further
            ' down then throws into the inner Catch.
            Dim PaymentAccount = functionsBusiness.LoadPaymentGLAccounts(helper).FirstOrDefault(Function(t) t.AccountID = 94)
            Dim PaymentGLAccount = functionsBusiness.LoadPaymentGLAccounts(helper).FirstOrDefault(Function(t) t.AccountID = 444)

            For Each PC As AccountPaymentCollection In APC.Accounts
              ' CCollection is overwritten on every pass, so after the loops it holds the last
              ' account collection of this client, and that collection is the one printed with the
              ' check.
              CCollection = PC
              For Each C As PaymentItem In PC.PaymentItems
                ' Each payment item gets a fresh payment, so the += starts from the new object's
                ' amount; after the loops cdPayment is the last payment built, and only that one
                ' is converted and printed.
                cdPayment = New APBusiness.Models.Payments.Payment
                Dim ClientAccount = functionsBusiness.LoadClientAccounts(helper) _
                  .FirstOrDefault(Function(t)
                                    Return t.AccountID = APC.Client.APGLAccountID
                                  End Function)
                cdPayment.CentralDisburmentApplied = True
                cdPayment.APBasis = Enums.AccountingBasis.Cash
                cdPayment.ClientID = -1
                cdPayment.APAccount = PaymentAccount
                cdPayment.PaymentType = Enums.PaymentTypes.Check
                cdPayment.PaymentGLAccount = PaymentGLAccount
                cdPayment.Amount += C.Amount(True)
                cdPayment.Payee = functionsBusiness.LoadAPInvoicePayee(C.PayeeID, CInt(C.PayeeType), helper)
                ' A payee lookup error ends the whole click: payments already posted stay posted,
                ' and no checks are printed for this or any later collection.
                If helper.SomethingWrong Then
                  MsgBox(helper.Message, MsgBoxStyle.Information, gBrandName)
                  Return
                End If

                cdPayment.PaymentDate = TransDate
                cdPayment.CDInvoices = New List(Of Abstracts.AP.APCentralDisbursementInvoiceABS)
                ' Each invoice becomes one central-disbursement line that carries the invoice's
                ' remaining balance and uses the invoice ID as its PaymentID.
                For Each d As InvoiceViewerRecord In C.Invoices
                  Dim APC_Invoice = New APBusiness.Models.Payments.CentralDisbursementInvoice
                  Dim e1 = APFactory.GetEmptyPaymentApplication()

                  APC_Invoice.APAccount = ClientAccount
                  APC_Invoice.PaymentID = d.InvoiceID
                  APC_Invoice.Amount = d.RemainingBalance
                  APC_Invoice.CDInvoiceID = APC.CDInvoiceID
                  APC_Invoice.ExpenseAccount = PaymentGLAccount
                  APC_Invoice.ExpenseGLAccountID = CStr(PaymentGLAccount.AccountID)
                  APC_Invoice.ClientID = -1
                  APC_Invoice.ClientName = d.ClientName
                  APC_Invoice.InvoiceNumber = d.InvoiceNumber
                  cdPayment.CDInvoices.Add(APC_Invoice)
                Next

                If (Not CCollection Is Nothing) Then
                  ' A missing invoice-entry object raises an error that the inner Catch shows,
                  ' which stops all remaining collections.
                  If _invoiceEntry Is Nothing Then
                    Throw New Exception("Cannot post payment because the application is unavailable (null).")
                  End If
                  Dim allowPosting = False
                  Dim showValidationOverrideDialog = True


                  ' Trace: the first post runs with allowPosting False. If a validation exception
                  ' occurs, the override dialog shows its error codes; Yes retries with
                  ' allowPosting True, and No leaves the payment unposted. A second validation
                  ' exception after the override also ends the loop with no post.
                  While (showValidationOverrideDialog)

                    Try

                      _invoiceEntry.PostPayment(cdPayment, allowPosting)
                      HasAtLeastOnePaymentBeenProcessed = True
                      showValidationOverrideDialog = False

                    Catch validationException As Caliber.Exceptions.PaymentValidationException


                      If (Not allowPosting) Then
                        Dim dialog As New APForms.Forms.frmValidationOverride(validationException.ErrorCodes.ToArray, _invoiceEntry.APConn.RoleProperties)
                        If dialog.ShowDialog() = DialogResult.Yes Then

                          allowPosting = True

                        Else
                          allowPosting = False
                          showValidationOverrideDialog = False
                        End If
                      Else
                        showValidationOverrideDialog = False
                      End If

                    Catch ex As Exception
                      ' Non-validation errors leave the loop and reach the inner Catch, so the
                      ' remaining items and collections are not processed.
                      Throw
                    End Try

                  End While


                End If
              Next
            Next

            If (HasAtLeastOnePaymentBeenProcessed) Then
              ' The collection is stamped with the form's central-disbursing bank account before
              ' it is printed.
              CCollection.AccountID1 = mCDBankAccountID

              Dim chk = TypeConverter.ConvertedPayment(cdPayment, gUsr.RefID, gUsr.Password)
              ' The converted check's date is set again to the dialog's TransDate, so the printed
              ' date matches the posting date.
              chk.PaymentDate = TransDate
              ' Only checks that PrintCheck reports as printed are added, and each is added to all
              ' three lists at once, so index i refers to the same check, collection and client in
              ' each list.
              If APCheckPrint.PrintCheck(chk, CCollection, APC, False, "", PDialog) = True Then
                AListPayments.Add(chk)
                AListCollections.Add(CCollection)
                AListAPC.Add(APC)
                chk.Printed = True
              End If
            End If

            Application.DoEvents()
          Next
          Dim GoAgain As Boolean
          Dim checkReprint As Boolean
          Dim DidChecksPrintProperly As Boolean
          GoAgain = True
          checkReprint = False
          DidChecksPrintProperly = True
          Dim success As New ArrayList
          Me.Cursor = Cursors.Default
          Application.DoEvents()

          ' Reprint loop. Answering Yes to "printed properly", or No then No, ends it. No then Yes
          ' opens the reprint form, and that form ends the loop unless its result is 1 and the
          ' printer dialog is confirmed. The chosen checks are then reprinted and the question is
          ' asked again.
          If AListPayments.Count > 0 Then
            While GoAgain = True

              'Did checks print properly?
              If MsgBox("Did the checks print properly?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, gBrandName) = MsgBoxResult.No Then

                checkReprint = True
                'Need to reprint checks
                If MsgBox("Would you like to reprint the checks now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, gBrandName) = MsgBoxResult.No Then
                  checkReprint = False
                  GoAgain = False

                Else

                  EventFactory.Factory.RaiseOpenCheckReprintsForm(AListPayments, AListCollections, AListAPC, success, result)
                  If result = 1 Then
                    If PDialog.ShowDialog() = DialogResult.Cancel Then checkReprint = False : GoAgain = False
                  Else
                    checkReprint = False
                    GoAgain = False
                  End If
                End If

              Else
                checkReprint = False
                GoAgain = False
              End If

              If checkReprint = True Then
                For i As Integer = 0 To AListPayments.Count - 1
                  ' The reprint form fills success with one Boolean for each index of
                  ' AListPayments, marking which checks to send to the printer again.
                  If CType(success(i), Boolean) = True Then
                    APCheckPrint.PrintCheck(AListPayments(i), AListCollections(i), AListAPC(i), False, "", PDialog)
                  End If
                Next
              End If

            End While
          End If

          ' The account grid is reloaded whenever the CD payment dialog returned 1, even when no
          ' check was printed.
          LoadAccounts()

        End If
      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
      Finally
        Me.Cursor = Cursors.Default
        Application.DoEvents()
      End Try
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try
  End Sub

#End Region

#Region " Main Form "

  Private Sub frmCentralDisbursing_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()
    Try

      Dim availableHeight As Integer
      ' Example: a form height of 1030 gives 1000 available. With the COA panel's Top at 50, it
      ' gets 264 high; the transactions panel gets 331 at top 328; the payments panel gets 354 at
      ' top 659.
      availableHeight = Me.Size.Height - 30
      Me.pnlCOAContainer.Height = CInt((availableHeight * 0.314) - pnlCOAContainer.Top)
      Me.pnlTransContainer.Height = CInt(availableHeight * 0.331)
      ' The 14-pixel gap separates the first two panels, while the payments panel sits directly
      ' under the transactions panel.
      Me.pnlTransContainer.Top = Me.pnlCOAContainer.Bottom + 14
      Me.pnlPaymentsContainer.Height = CInt(availableHeight * 0.354)
      Me.pnlPaymentsContainer.Top = pnlTransContainer.Bottom

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try

  End Sub

#End Region

#Region " DataGrid Menu Items (View Transactions) "

  Private Sub mniReconcileTransactions_Click(sender As Object, e As EventArgs) Handles mniReconcileTransactions.Click
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()
    Try

      Dim a As Account
      ' This needs a selected grid row whose Tag holds an Account; otherwise the cast or index
      ' throws, which is logged as a Fault and rethrown.
      a = CType(dgMain.SelectedRows(0).Tag, Account)

      ' Reconciliation needs the bank's ID and name, so accounts without a bank stop here with a
      ' message.
      If a.Bank Is Nothing Then
        MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
        Exit Sub
      End If

      Dim result As Integer
      EventFactory.Factory.RaiseOpenReconcileTransactions(a.AccountID, a.Bank.BankID, a.ClientID, "Central Disbursing", a.AccountName & "-" & a.AccountNumber, a.Bank.Name, result)
      ' On a result of 1 the existing report viewer, if any, is brought to the front.
      If result = 1 Then
        If Not ReportGenUtility.Functions.SRV Is Nothing Then
          ReportGenUtility.Functions.SRV.BringToFront()
        End If
      End If


    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try

  End Sub

  Private Sub ViewReconciliationReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewReconciliationReportsToolStripMenuItem.Click
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()

    Try

      Dim a As Account
      a = CType(dgMain.SelectedRows(0).Tag, Account)
      ' The same bank check is required before prior reconciliation reports can be opened for the
      ' account.
      If a.Bank Is Nothing Then
        MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
        Exit Sub
      End If

      EventFactory.Factory.RaiseOpenPriorReconReports(a.AccountID)

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try

  End Sub

  Private Sub mniCheckRegister_Click(sender As Object, e As EventArgs) Handles mniCheckRegister.Click
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        Dim a As Account = CType(Me.dgMain.SelectedRows(0).Tag, Account)
        Dim FRO As SharedObjects.frmCRReportOptions = New SharedObjects.frmCRReportOptions(False)
        ' Cancelling the options dialog exits, and the Finally still logs the timing.
        If FRO.ShowDialog = DialogResult.Cancel Then Exit Sub

        Dim ContinueText As String
        ContinueText = ""

        ' The register uses -1 as the client, the selected account's ID and its number plus name
        ' as a caption, and takes the dates and void setting from the options dialog.
        Dim tmpReport As New CheckRegisterReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), -1, a.AccountID, a.AccountNumber & " " & a.AccountName, FRO.FromDate, FRO.ToDate, "Complete Check Register", "Central Disbursing", FRO.ShowVoids)
        ' RunReport returns False and puts the reason in ContinueText, which is then shown instead
        ' of the viewer.
        If Not tmpReport.RunReport(ContinueText) Then
          MsgBox(ContinueText, MsgBoxStyle.Exclamation, gBrandName)
        Else
          ReportGenUtility.Functions.ShowReportViewer(tmpReport, False)
        End If
      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
      End Try
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try
  End Sub

#End Region

#Region " Process Menu "

  Private Sub btnViewPayments_Click(sender As Object, e As EventArgs) Handles btnViewPayments.Click
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Central Disbursing", New Object() {sender, e}, False)
    Dim timer As Stopwatch = Stopwatch.StartNew()
    Try

      Dim result As Object = False
      ' The viewer sets result to a Boolean, and the accounts are reloaded only when it reports
      ' True.
      EventFactory.Factory.RaiseOpenCDPaymentViewer(result)
      If CBool(result) Then LoadAccounts()
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
      Throw
    Finally
      timer.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Central Disbursing")
    End Try

  End Sub

#End Region
End Class
