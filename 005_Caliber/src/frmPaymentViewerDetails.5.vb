' Backs the payment detail form's actions: voiding a payment and reissuing it in a new batch,
' paging through check stub images, stepping to the previous or next visible payment in the parent
' grid, painting the background, looking up a bank account number and starting the load of a
' cleared check image. The reissue path runs VoidPayment, gets a batch, rebuilds the invoices
' through LoadPaymentInvoices, nests them into the collections PrintCheck needs, saves, prints and
' then marks the payment printed. The handlers share curPayment, curPageNumber, mCheckPages,
' Parentdg and the check-viewing flags and worker.
Imports DevExpress.XtraEditors
Imports APClasses
Imports AlmeVo
Imports SharedObjects
Imports BelteLin

Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Nothing is created unless VoidPayment(False) returns True; on False the form stays open and
    ''' no batch is requested.
    ''' </summary>
    Private Sub btnVoidReissue_Click(sender As Object, e As EventArgs) Handles btnVoidReissue.Click
        Dim sw = Stopwatch.StartNew()
        Try
            If VoidPayment(False) Then
                Dim NewBatchID As Integer = 0
                Dim ErrorString As String = ""
                Dim NewPayment As APClasses.Payment
                ' The new payment takes the voided payment's PaymentType1, so the Select further
                ' down decides on the original type.
                NewPayment = New APClasses.Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False, curPayment.PaymentType1)

                Dim CreateNewPayment As Boolean = False

                Dim NewPayments As New ArrayList
                Dim NewClientAccounts As New ArrayList
                Dim NewAccountPayments As New ArrayList
                ' Turns out that CP returns a Hashtable tied to a DataGridView.  So we need to make the ClientAccount list so CP can map the payment onto the check page.

                Dim printer As New CheckPrinting(gMgmtCO.UseOfficialAddressOnChecks, gMgmtCO.UseAbbreviatedStubInformation, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)


                Dim AccountPayments As New AccountPaymentCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Dim ClientAccounts As New ClientAccountCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                Dim paymentItem As New PaymentItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                ' On failure the message is shown and the reissue stops, so nothing is saved
                ' without a batch number.
                If Not GetNextBatchID(3, "Invoice Payments", Now, "Void and reissue of payment (PaymentID = " & curPayment.PaymentID & ")", DT, NewBatchID, ErrorString) Then
                    MsgBox(ErrorString, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' ClientID must be set on ClientAccounts before it is copied to AccountPayments a
                ' few lines later, or AccountPayments would get the unset value.
                ClientAccounts.APBasis = curPayment.APBasis
                ClientAccounts.ClientID = curPayment.ClientID

                AccountPayments.AccountID1 = curPayment.PaymentGLAccountID1
                AccountPayments.PaymentCCID = curPayment.PaymentCCID
                AccountPayments.ClientID = ClientAccounts.ClientID

                ' Invoices are loaded by the voided payment's PaymentID. Each line item is paid in
                ' full, so the new payment repeats what the old one covered.
                Call LoadPaymentInvoices(NewPayment, curPayment.PaymentID)

                paymentItem.Invoices = NewPayment.Invoices
                paymentItem.Payee = curPayment.PayeeName
                paymentItem.PayeeID = curPayment.PayeeID
                paymentItem.PayeeType = CType(curPayment.PayeeType, Enums.ObjectTypes)

                ' Nesting is paymentItem inside AccountPayments inside ClientAccounts, the shape
                ' PrintCheck receives below.
                AccountPayments.PaymentItems.Add(paymentItem)
                ClientAccounts.Accounts.Add(AccountPayments)
                With NewPayment
                    .PaymentGLAccountID1 = curPayment.PaymentGLAccountID1
                    .PaymentCCID = curPayment.PaymentCCID
                    .BatchID = NewBatchID
                    .Amount = curPayment.Amount
                    .APBasis = curPayment.APBasis
                    .ClientID = curPayment.ClientID
                    ' The payee address comes from paymentItem rather than from curPayment, while
                    ' the other payee fields are copied from curPayment.
                    .PayeeAddress = paymentItem.PayeeAddress
                    .PayeeID = curPayment.PayeeID
                    .PayeeName = curPayment.PayeeName
                    .PayeeType = curPayment.PayeeType
                    ' Amount is copied from the voided payment, but the date is today rather than
                    ' the original payment date.
                    .PaymentDate = Today
                    ' The payment is saved once before printing. Printed is set and saved a second
                    ' time only after PrintCheck returns True. A failed save shows its own message
                    ' and stops the reissue before anything is printed.
                    If Not .Save(DT, ErrorString) Then Exit Sub
                End With

                ' Joins invoice numbers with "; " and skips blank ones. Example: numbers "A1", ""
                ' and "B2" give "A1; " then "" then "B2" (the last index adds no separator), so
                ' the result is "Invoice # A1; B2".
                Dim InvoiceNumbers As String = ""
                For Each inv As Invoice In NewPayment.Invoices
                    InvoiceNumbers &= IIf(inv.InvoiceNumber = "", "", inv.InvoiceNumber & IIf(NewPayment.Invoices.IndexOf(inv) < NewPayment.Invoices.Count - 1, "; ", ""))
                Next
                If InvoiceNumbers <> "" Then InvoiceNumbers = "Invoice # " & InvoiceNumbers
                Dim pStub As Boolean = False

                ' Every listed type is passed to PrintCheck as silent (stored, not printed). A check,
                ' ManualWire and any type not listed leave pStub False and print.
                Select Case NewPayment.PaymentType1
                    Case Enums.PaymentTypes.ACH
                        pStub = True
                    Case Enums.PaymentTypes.EFT
                        pStub = True
                    Case Enums.PaymentTypes.EFTDraft
                        pStub = True
                    Case Enums.PaymentTypes.WireTransfer
                        pStub = True
                    Case Enums.PaymentTypes.WireTransferDraft
                        pStub = True
                    Case Enums.PaymentTypes.CheckQUAVENO
                        pStub = True
                    Case Enums.PaymentTypes.CheckACS
                        pStub = True
                    Case Enums.PaymentTypes.ManualCheckQUAVENO
                        pStub = True
                    Case Enums.PaymentTypes.ManualCheck
                        pStub = True
                    Case Enums.PaymentTypes.ManualEFT
                        pStub = True
                    Case Enums.PaymentTypes.ManualWire
                End Select
                ' If PrintCheck returns False, the payment stays saved from the first Save but is
                ' not marked Printed.
                If printer.PrintCheck(NewPayment, AccountPayments, ClientAccounts, pStub, InvoiceNumbers, Nothing) Then
                    If Not CreateNewPayment Then
                        NewPayments.Add(NewPayment)
                        NewAccountPayments.Add(AccountPayments)
                        NewClientAccounts.Add(ClientAccounts)

                        NewPayment.Printed = True
                        NewPayment.Save(DT, ErrorString)
                    End If
                End If

                ' The form closes with Cancel whenever the void succeeded, whether or not the
                ' check printed.
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            End If

        Catch ex As Exception
            ' Exceptions are rethrown unchanged, and the Finally block only stops the stopwatch on
            ' both paths.
            Throw
        Finally
            sw.Stop()
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds p.Invoices from scratch, so nothing already in the collection survives. If the
    ''' invoice query fails, p is left with no invoices. If one invoice's line query fails, that
    ''' invoice is still added, but with no line items.
    ''' </summary>
    Private Sub LoadPaymentInvoices(ByRef p As APClasses.Payment, pID As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim Rec As New DataSet
            Dim ErrorString As String = ""
            Dim CommandString As String = ""
            p.Invoices.Clear()
            CommandString = "EXEC LoadInvoicesLinkedToPayment " & iNull(pID, 1, True)
            If DT.SelectFill(CommandString, "Inv", Rec, ErrorString) Then
                For Each row As DataRow In Rec.Tables("Inv").Rows
                    Dim inv As New Invoice(row, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    Dim InvoiceLineItems As New DataSet
                    CommandString = "EXEC LoadLineItemsForReissuedPayment " & iNull(pID, 1, True) & ", " & iNull(inv.InvoiceID, 1, True)

                    If DT.SelectFill(CommandString, "Line", InvoiceLineItems, ErrorString) Then
                        For Each LineRow As DataRow In InvoiceLineItems.Tables("Line").Rows
                            Dim line As New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, LineRow)
                            ' PaymentAmount and AmountApplied both take the line's full Amount, so
                            ' a line of 250.00 is paid and applied as 250.00.
                            line.PaymentAmount = line.Amount
                            line.AmountApplied = line.Amount
                            inv.LineItems.Add(line)
                        Next
                    End If
                    p.Invoices.Add(inv)
                Next
            End If
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Stub pages are numbered from 1. Example: on page 2 of 3, a click moves to page 1, disables
    ''' Left and enables Right.
    ''' </summary>
    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

        Dim sw = Stopwatch.StartNew()
        Try
            If curPageNumber > 1 Then
                curPageNumber -= 1
                Call ShowCurrentStubPage()
                btnLeft.Enabled = curPageNumber > 1
                btnRight.Enabled = True
            End If

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors btnLeft_Click. Example: on page 2 of 3, a click moves to page 3, disables Right and
    ''' enables Left.
    ''' </summary>
    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

        Dim sw = Stopwatch.StartNew()
        Try
            If curPageNumber < mCheckPages.Count Then
                curPageNumber += 1
                Call ShowCurrentStubPage()
                btnRight.Enabled = curPageNumber < mCheckPages.Count
                btnLeft.Enabled = True
            End If

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try

    End Sub

    Private Sub ShowCurrentStubPage()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The page number is 1-based and mCheckPages is 0-based, so page 1 shows item 0.
            pbStub.Image = CType(mCheckPages.Item(curPageNumber - 1), Common_Objects.CheckPage).Stub.Image
            pbStub.Refresh()
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub


    ''' <summary>
    ''' Walks upward from the row above the selected row, skipping rows whose first cell is hidden,
    ''' and stops at row 0. Example: if row 3 is selected, rows 2 and 1 are hidden and row 0 is
    ''' visible, row 0 is loaded. If row 0 is hidden too, nothing changes. A selected row is
    ''' required, and each row's Tag must hold a Payment.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim curIndex As Integer

            curIndex = Parentdg.SelectedRows(0).Index - 1
            If curIndex < 0 Then Exit Sub

            Do Until Parentdg.Rows(curIndex).Cells(0).Visible Or curIndex = 0
                curIndex -= 1
            Loop

            If Parentdg.Rows(curIndex).Cells(0).Visible Then
                Parentdg.Rows(curIndex).Cells(0).Selected = True
                Me.LoadPayment(CType(Parentdg.Rows(curIndex).Tag, APClasses.Payment).PaymentID)
            End If

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors btnPrevious_Click downward and stops at the last row. From the last row it exits at
    ''' once, and if no visible row follows, the selection stays as it was.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim curIndex As Integer

            curIndex = Parentdg.SelectedRows(0).Index + 1
            If curIndex >= Parentdg.Rows.Count Then Exit Sub

            Do Until Parentdg.Rows(curIndex).Cells(0).Visible Or curIndex = Parentdg.Rows.Count - 1
                curIndex += 1
            Loop

            If Parentdg.Rows(curIndex).Cells(0).Visible Then
                Parentdg.Rows(curIndex).Cells(0).Selected = True
                Me.LoadPayment(CType(Parentdg.Rows(curIndex).Tag, APClasses.Payment).PaymentID)
            End If

        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try
    End Sub

    Private Sub frmPaymentViewerDetails_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Repaints the gradient over the whole client area on every Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try

    End Sub

    ''' <summary>
    ''' The inner Try swallows any failure of the scalar call, so the caller then gets
    ''' BankAccountNumber at its initial value instead of an exception.
    ''' </summary>
    Private Function GetBankAccountNumber(AccountID As Integer) As String
        Dim sw = Stopwatch.StartNew()
        Try
            Dim BankAccountNumber As String = ""
            Dim ErrorString As String = ""
            Dim CommandString As String = ""
            Try
                CommandString = "EXEC GetBankAccountNumber " & iNull(AccountID, 1, True)
                DT.SelectScalarString(CommandString, BankAccountNumber, ErrorString)
            Catch ex As Exception
            End Try

            Return BankAccountNumber
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try

    End Function

    Private Sub btnViewClearedCheck_Click(sender As Object, e As EventArgs) Handles btnViewClearedCheck.Click
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' bNoItemFound is reset before each load and read only after the status dialog closes,
            ' so whatever sets it while the check loads decides whether the not-found message
            ' appears.
            bNoItemFound = False
            If curPayment Is Nothing Then Exit Sub
            Dim message As String = "Loading check from DataVault."

            ' Holding Ctrl during the click turns on bDemoMode, and it is switched off again once
            ' the status dialog closes.
            bDemoMode = My.Computer.Keyboard.CtrlKeyDown

            ' The status text depends on the payment's GL account. The first bank test that
            ' matches wins, and the default text stays if neither matches.
            If Common_Objects.CommonFunctions.IsBankIntegrationPartner(curPayment.PaymentGLAccountID1) Then
                message = "Loading check image"
            ElseIf Common_Objects.CommonFunctions.BankIsELMENIA(curPayment.PaymentGLAccountID1) Then
                message = "Loading check from ConnectLive!"
            End If

            ' A new worker is created on each click and started before the modal status dialog is
            ' shown. ShowDialog then blocks this handler until the dialog is closed.
            bwViewCheck = New System.ComponentModel.BackgroundWorker()

            bwViewCheck.WorkerSupportsCancellation = True
            bwViewCheck.RunWorkerAsync()

            fStatus = New Common_Objects.frmStatus(message, True, False, False)
            fStatus.ShowDialog()
            bDemoMode = False
            If bNoItemFound Then MsgBox("Unable to locate the check at Columbia Bank.  It may not have cleared yet, or it may be a check that was cleared prior to starting DataVault integration.",
                                        MsgBoxStyle.Exclamation, "Check Not Found")
        Catch ex As Exception
            Throw
        Finally
            sw.Stop()
        End Try

    End Sub

End Class
