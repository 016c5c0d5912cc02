' Opens the source record behind the selected row of the general ledger grid. The View button
' reads the row's Source value and sends journal-entry sources to OpenGLEntry. Deposit entries and
' every other source go to their own record openers. LoadARTransaction and LoadAPTransaction each
' run a stored procedure keyed by the selected row's TransactionID and pick a form to open from
' the rows it returns. Both read SelectedRows(0), so they need a selected row. The Journal Entry
' button creates a new entry and reloads transactions only when the current account was touched.
Imports CaliberData
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraBars.Navigation
Imports AlmeVo
Imports SharedObjects
Imports CommonObjects
Imports System.Reflection

Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub LoadARTransaction()
        Using Tracker As New LoggingService.MethodTraceTracer(MethodInfo.GetCurrentMethod, "GL.GL Viewer")
            Dim DS As New System.Data.DataSet
            Dim Message As String = ""
            Dim CurTransaction As Common_Objects.ARTransaction = Nothing
            Dim CurAccount As Common_Objects.UnitAccount = Nothing

            Dim SSQL As String = ""

            ' TransactionID goes through iNull with a fallback of 1 before being appended to the
            ' EXEC text. The later queries build their text the same way.
            SSQL = "EXEC LoadUnitTransactionAccountDetailsFromGL " & CInt(iNull(CType(Me.dgMainGL.SelectedRows(0).Tag, System.Data.DataRow).Item("TransactionID"), 1))
            DT.SelectFill(SSQL, "TD", DS, Message)

            Dim hasPayments As Boolean = False

            ' The result is treated as a payment only when the procedure returns a
            ' PaymentTransactionID column. Without that column, the row is read directly as an
            ' ARTransaction.
            If DS.Tables("TD").Columns.Contains("PaymentTransactionID") Then
                hasPayments = True
            End If

            If hasPayments Then
                Dim CurUnitAccountID As Integer = 0
                Dim CurDR As System.Data.DataRow = Nothing
                Dim OnlyOne As Boolean = True
                ' The loop keeps the first non-zero UnitAccountID and stops at the first row with
                ' a different value. For example, accounts 5, 5, 7 set OnlyOne to False on the
                ' third row. A zero after 5 also does this, because 0 <> 5. An empty table leaves
                ' CurDR as Nothing, so nothing opens.
                For Each DR As System.Data.DataRow In DS.Tables("TD").Rows
                    CurDR = DR
                    If iNull(DR.Item("UnitAccountID"), 0) <> CurUnitAccountID And CurUnitAccountID <> 0 Then
                        OnlyOne = False
                        Exit For
                    End If
                    If CurUnitAccountID = 0 Then
                        CurUnitAccountID = iNull(DR.Item("UnitAccountID"), 0)
                    End If
                Next
                If OnlyOne Then
                    'open on payment, even if batch

                    If Not CurDR Is Nothing Then
                        ' When OnlyOne holds, CurDR is the last row visited. Its account and
                        ' payment ID are used, so one account's payment opens directly even if the
                        ' payment was part of a batch.
                        Dim DR1 As System.Data.DataRow = CurDR
                        SSQL = "EXEC LoadUnitAccount " & CInt(iNull(iNull(DR1.Item("UnitAccountID"), 1), 0))
                        DT.SelectFill(SSQL, "UA", DS, Message)
                        ' Only the first returned account row is used. Its contact and unit are
                        ' loaded before the transaction form receives it.
                        For Each DR As System.Data.DataRow In DS.Tables("UA").Rows
                            CurAccount = New Common_Objects.UnitAccount(DR, False)
                            CurAccount.LoadPrimaryContact(Message)
                            CurAccount.LoadUnit(Message)
                            Exit For
                        Next

                        If Not CurAccount Is Nothing Then
                            ' The payment is opened only if an account was found. A missing
                            ' account or payment row leaves the method without showing anything.
                            SSQL = "EXEC LoadARTransactionDetail " & CInt(iNull(DR1.Item("PaymentTransactionID"), 1))
                            DT.SelectFill(SSQL, "ART", DS, Message)
                            For Each DR As System.Data.DataRow In DS.Tables("ART").Rows
                                CurTransaction = New Common_Objects.ARTransaction(DR, 0)
                                Exit For
                            Next
                            If Not CurTransaction Is Nothing Then
                                Dim MyFrm As New frmTransactionAccount
                                MyFrm.Location = Globals.fMain.Location
                                MyFrm.Size = Globals.fMain.Size
                                MyFrm.LoadForm(CurAccount, CurTransaction, True)
                                ' The form is hidden before ShowDialog, so it appears only as a
                                ' modal dialog, sized and placed over the main window.
                                MyFrm.Hide()
                                MyFrm.ShowDialog()
                            End If
                        End If
                    End If

                Else
                    'just open batch
                    Dim LastRow As DataGridViewRow = Me.dgMainGL.SelectedRows(0)
                    ' The batch title is built as "Description - PostingDate" from the selected
                    ' grid row. The whole detail DataSet goes to the batch viewer, so it can list
                    ' every account in the payment batch.
                    Dim BatchTitle As String = Me.dgMainGL.GetCellValue(LastRow, Me.colDescription.Index) & " - " & Me.dgMainGL.GetCellValue(LastRow, Me.colPostingDate.Index)
                    Dim BatchForm As New frmAppliedPaymentsBatchViewer(DS, BatchTitle, iNull(CType(LastRow.Tag, System.Data.DataRow).Item("TransactionID"), 1))
                    BatchForm.ShowDialog()
                End If

            Else

                ' Only the first row is used. The ARTransaction constructor gets 1 here, while the
                ' payment path passes 0.
                For Each DR As System.Data.DataRow In DS.Tables("TD").Rows
                    CurTransaction = New Common_Objects.ARTransaction(DR, 1)
                    Exit For
                Next
                If Not CurTransaction Is Nothing Then
                    ' A BatchID of 0 opens the transaction on its unit account. Any other value
                    ' opens the batch viewer instead.
                    If CurTransaction.BatchID = 0 Then
                        SSQL = "EXEC LoadUnitAccount " & iNull(CurTransaction.UnitAccountID, 1)
                        DT.SelectFill(SSQL, "UA", DS, Message)
                        For Each DR As System.Data.DataRow In DS.Tables("UA").Rows
                            CurAccount = New Common_Objects.UnitAccount(DR, False)
                            CurAccount.LoadPrimaryContact(Message)
                            CurAccount.LoadUnit(Message)
                            Exit For
                        Next

                        If Not CurAccount Is Nothing Then
                            Dim MyFrm As New frmTransactionAccount
                            MyFrm.Location = Globals.fMain.Location
                            MyFrm.Size = Globals.fMain.Size
                            MyFrm.LoadForm(CurAccount, CurTransaction, True)
                            MyFrm.Hide()
                            MyFrm.ShowDialog()
                        End If
                    Else
                        Dim MyFrm As New frmBatchViewer(False)
                        MyFrm.StartPosition = FormStartPosition.CenterScreen
                        ' The batch viewer is shown modelessly. SpecificClientID is set and the
                        ' batch is loaded after Show, so this method returns while the viewer
                        ' stays open.
                        MyFrm.Show()
                        MyFrm.BringToFront()
                        MyFrm.SpecificClientID = CurTransaction.ClientID
                        MyFrm.LoadBatchFromID(CurTransaction.BatchID, CurTransaction)
                    End If
                End If

            End If
        End Using
    End Sub



    Private Sub LoadAPTransaction()
        Using Tracker As New LoggingService.MethodTraceTracer(MethodInfo.GetCurrentMethod, "GL.GL Viewer")
            Dim DS As New System.Data.DataSet
            Dim Message As String = ""
            Dim CurPayment As APClasses.Payment = Nothing

            Dim SSQL As String = ""
            Dim AP As Global.AP.frmViewPayment

            SSQL = "EXEC LoadAPTransactionsFromGL " & CInt(iNull(CType(Me.dgMainGL.SelectedRows(0).Tag, System.Data.DataRow).Item("TransactionID"), 1))
            DT.SelectFill(SSQL, "TD", DS, Message)

            ' When the GL entry maps to several AP records, the user picks one. Cancel ends the
            ' method without opening anything.
            If DS.Tables("TD").Rows.Count > 1 Then
                Dim CT As New frmChooseTransaction(DS)
                If CT.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                Else
                    Dim KeepDR As System.Data.DataRow = CT.SelectedItem

                    ' Every row except the chosen ID is deleted. AcceptChanges then removes those
                    ' rows from the table, so the loop below sees only the kept row. A null ID is
                    ' compared as 0.
                    Dim DR() As System.Data.DataRow = DS.Tables("TD").Select("ID <> " & CInt(iNull(KeepDR("ID"), 0)))
                    For I As Integer = 0 To DR.Length - 1
                        DR(I).Delete()
                    Next
                    DS.Tables("TD").AcceptChanges()
                End If
            End If

            ' APType 0 takes the invoice path, and any other value takes the payment path. Each
            ' branch exits after opening one form, so at most one record opens. A user without the
            ' Invoices role gets a message, and the loop moves on to the next row.
            For Each DR As System.Data.DataRow In DS.Tables("TD").Rows
                If iNull(DR("APType"), 0) = 0 Then
                    If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Invoices", True) Then
                        MsgBox("You are not allowed to view invoices")
                        Continue For
                    End If
                    ' UseNewAPProcess selects between the older invoice and payment forms and the
                    ' newer ones. It is checked separately in each branch.
                    If Not Globals.DT.UseNewAPProcess() Then
                        Dim MyAP As New AP___Invoice_Entry.frmInvoiceEntry(0, 0, iNull(DR("ID"), 0), SharedObjects.Globals.gUsr, False, Nothing)
                        MyAP.Location = Globals.fMain.Location
                        MyAP.Size = Globals.fMain.Size
                        MyAP.ShowDialog()
                        Exit Sub
                    Else 'APV - Opens the new AP Invoice Entry form through the event factory.
                        EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(iNull(DR("ID"), 0))

                        Exit Sub
                    End If
                Else
                    If Not Globals.DT.UseNewAPProcess() Then
                        AP = New Global.AP.frmViewPayment(DT)
                        SSQL = "EXEC LoadPayment " & CInt(iNull(DR("ID"), 0))
                        ' Only the first LoadPayment row becomes the viewer's Payment. If no row
                        ' comes back, the viewer opens with no payment assigned.
                        DT.SelectFill(SSQL, "P", DS, Message)

                        For Each DR1 As System.Data.DataRow In DS.Tables("P").Rows
                            CurPayment = New APClasses.Payment(DR1, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                            AP.Payment = CurPayment
                            Exit For
                        Next
                        AP.ShowDialog()
                        Exit Sub
                    Else
                        ' The newer payment viewer loads the payment itself from the ID and also
                        ' receives _invoiceEntry.
                        Dim appFrm As New APVBCheckPrinting.frmViewPayment(DT, SharedObjects.Globals.gUsr, _invoiceEntry)
                        appFrm.LoadPayment(iNull(DR("ID"), 0))
                        appFrm.ShowDialog()
                        Exit Sub
                    End If
                End If
            Next
        End Using
    End Sub


    Private Sub tsbJournalEntry_Click(sender As Object, e As EventArgs) Handles bbiJournEntry.ItemClick
        Using Tracker As New LoggingService.MethodTraceTracer(MethodInfo.GetCurrentMethod, "GL.GL Viewer", sender, e)
            ' Either role allows journal entry creation. Both properties are evaluated, because Or
            ' does not short-circuit.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Accounting Administrator") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Journal Entries") Then
                Dim mfrm As New frmJournalEntryDX(mCurClient.ClientID, True, False, False)
                mfrm.LoadForm()
                ' Transactions reload only when the dialog returns OK and the entry changed the
                ' account currently shown. With no current account, nothing is reloaded.
                If mfrm.ShowDialog = DialogResult.OK Then
                    If Not mCurAccount Is Nothing Then
                        If mfrm.WasThisAccountChanged(mCurAccount.AccountID) Then
                            LoadTransactions()
                        End If
                    End If
                End If
            Else
                MsgBox("The current user lacks sufficient privileges to perform this function.", vbInformation, AlmeVo.Globals.gBrandName)
            End If
        End Using
    End Sub

    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles bbiView.ItemClick
        Using Tracker As New LoggingService.MethodTraceTracer(MethodInfo.GetCurrentMethod, "GL.GL Viewer", sender, e)
            ' The button stays disabled while the record opens. It is re-enabled after the chosen
            ' opener returns, so a second click cannot start another open meanwhile.
            Me.bbiView.Enabled = False
            If Me.dgMainGL.SelectedRows.Count > 0 Then
                ' The stored Source number is compared as a GLSources value (the name list also holds
                ' other names of the same values, so a position in it is not the value). A null
                ' Source reads as 0.
                Dim SourceValue As CaliberData.GeneralLedgerEntry.GLSources = CType(iNull(CType(Me.dgMainGL.SelectedRows(0).Tag, System.Data.DataRow).Item("Source"), 0), CaliberData.GeneralLedgerEntry.GLSources)
                ' GL and OtherDep sources both open as journal entries.
                If SourceValue = CaliberData.GeneralLedgerEntry.GLSources.GL Or SourceValue = CaliberData.GeneralLedgerEntry.GLSources.OtherDep Then
                    OpenGLEntry()
                ElseIf SourceValue = CaliberData.GeneralLedgerEntry.GLSources.DepositEntry Then
                    OpenDepositEntryRecord()
                Else
                    OpenTransactionRecord()
                End If
            End If
            Me.bbiView.Enabled = True
        End Using
    End Sub

    Private Sub OpenGLEntry()
        Using Tracker As New LoggingService.MethodTraceTracer(MethodInfo.GetCurrentMethod, "GL.GL Viewer")
            Dim FormTitle As String
            ' This is the same journal entry form as the create button, but opened with False as
            ' the second argument. LoadingFromJE is set before LoadForm runs.
            Dim mfrm As New frmJournalEntryDX(mCurClient.ClientID, False, False, False)
            mfrm.LoadingFromJE = True
            mfrm.LoadForm()

            'Added to getPostingdDate from a row if available
            Dim myArray As New ArrayList
            Dim tempPostingDate As Date = Date.Today
            ' Every detail row's Tag is passed on. The posting date comes from the last row whose
            ' PostingDate converts with CDate. Failed conversions are ignored, so rows dated D1,
            ' null, D2 give D2, and if none converts, today's date is used.
            For Each dgvr As DataGridViewRow In Me.dgDetails.AllRows
                myArray.Add(dgvr.Tag)
                Try
                    tempPostingDate = CDate(CType(dgvr.Tag, System.Data.DataRow)("PostingDate"))
                Catch ex As Exception

                End Try
            Next
            'Added to getPostingdDate from a row if available
            FormTitle = ""
            ' When LoadFromGL returns False, the text in FormTitle after the call is shown as a
            ' message, and the form is not displayed.
            If Not mfrm.LoadFromGL(myArray, tempPostingDate, mCurClient.ClientID, FormTitle) Then
                MsgBox(FormTitle, vbInformation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            mfrm.ShowDialog()
        End Using
    End Sub

End Class
