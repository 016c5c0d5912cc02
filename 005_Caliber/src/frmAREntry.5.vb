' Saves an accounts-receivable payment entered or edited on the form, then runs follow-up steps. A
' new entry goes through CreateTransaction. An existing one is compared against the loaded
' transaction (mCurTrans), the stored applied amounts and the original applied-payment details.
' That comparison decides whether the header is updated through UpdateARTransaction and how each
' grid row's applied amount is reversed and reposted through ClearAppliedPaymentByAppliedPaymentID
' and AppliedPaymentProcess. Both paths then optionally print a confirmation, add a new positive
' normal payment to an open deposit, auto-close zero-balance delinquency processes and build
' rental owner transactions for rental units. Each grid row's Tag (the charge ARTransaction) and
' cell 5 (the amount applied to it) are the shared source for every applied-payment step.
Imports Caliber.Base.Extensions
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.CodeParser
Imports DevExpress.Pdf.Native.BouncyCastle.Asn1.Ocsp
Imports DevExpress.Pdf.Native.BouncyCastle.Asn1.Pkcs
Imports DevExpress.Utils.Frames.Navigation
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.ViewInfo
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraGrid.Views.Grid
Imports Hydra
Imports AlmeVo

Partial Public Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " PRIVATE FUNCTIONS - SAVE "

    ''' <summary>
    ''' Returns True when the save and every follow-up step succeed; on failure it returns False and
    ''' usually puts a message in erMsg, though failed validation and a cancelled date dialog return
    ''' False with erMsg untouched. Each early return resets the cursor itself, and the Finally
    ''' block resets it again on every path.
    ''' </summary>
    Private Function SaveAfterClick(ByRef erMsg As String) As Boolean
        Try

            Dim sSQL As String = ""
            ' DoEvents lets the wait cursor paint before the database work blocks the UI thread.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Nothing has been written yet, so failed validation can simply stop here.
            If Not ValidateInput Then
                Cursor = Cursors.Default
                Application.DoEvents()
                Return False
            End If

            ' A new entry is created in one step and skips the edit logic entirely, going straight
            ' to printing, deposit and delinquency handling.
            If Me.bIsNew Then
                If Not CreateTransaction(erMsg) Then
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    Return False
                End If
            Else
                ' Stays False when every grid amount still equals the amount recorded when the
                ' form loaded, which means the applied-payment posting date dialog is never shown.
                Dim bIsSelectedAppliedPaymentChanged As Boolean = False
                ' Set once the user accepts posting applied payments into a closed period, so the
                ' per-row closed-period prompt further down is skipped.
                Dim bClosedPeriodOverride As Boolean = False

                For iRowSAC As Integer = 0 To dgMain.Rows.Count - 1
                    ' The grid rows and mArAppliedAmounts are matched by position, so
                    ' mArAppliedAmounts must hold one entry per grid row in the same order; null
                    ' cells and items both go through decNull before comparing.
                    If CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(iRowSAC).Cells(5).Value)) <> CDec(AlmeVo.xNullFunctions.decNull(mArAppliedAmounts.Item(iRowSAC))) Then
                        bIsSelectedAppliedPaymentChanged = True
                        Exit For
                    End If
                Next

                '' SAVE THE BASIC TRANSACTION INFORMATION
                Dim bPostChange As Boolean = False
                Dim bARInfoChanged As Boolean = False
                Dim bChangedPost As Boolean = False
                ' Or evaluates both comparisons, so SelectedItem and mCurTrans.PostingCode must
                ' both be set here or this line throws into the outer Catch.
                bChangedPost = (cboPostingCodes.SelectedItem.ID <> mCurTrans.PostingCode.ID Or dtpPostingDate.Value <> mCurTrans.PostingDate)

                ' A missing payment type selection does not count as a change; the reference
                ' number, description and ACH flag are compared directly with the loaded
                ' transaction.
                bARInfoChanged = ((cboPaymentType.SelectedItem IsNot Nothing AndAlso CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value <> mCurTrans.PaymentType) _
                    Or txtRefNumber.Text <> mCurTrans.RefNumber _
                    Or txtDescription.Text <> mCurTrans.Description _
                    Or chkACH.Checked <> mCurTrans.ACH)

                bARInfoChanged = bARInfoChanged Or txtNotation.Text <> mCurTrans.SupportingText

                ' The amount box holds a positive figure while the stored amount is compared by
                ' absolute value, so a stored amount of -150 and a typed 150 count as unchanged.
                If bChangedPost _
                        Or CType(xNullFunctions.decNull(txtAmount.Text, 0), Decimal) <> Math.Abs(mCurTrans.Amount) _
                        Or (mCurTrans.InDispute <> chkInDispute.Checked) Then
                    bARInfoChanged = True
                End If
                ' The dispute flag is copied onto mCurTrans only after the comparison above, so
                ' the change is still detected and the new value is what UpdateARTransaction later
                ' sends.
                mCurTrans.InDispute = chkInDispute.Checked

                ' Defaults to the form's posting date and is replaced only when the dialog below
                ' runs.
                Dim dAppliedPaymentPostingDate As Date = dtpPostingDate.Value
                If bIsSelectedAppliedPaymentChanged Then
                    ' Nothing makes this Date.MinValue, so if no row qualifies in the loop below
                    ' the earliest-date check further down always passes.
                    Dim dFirstPostingDate As Date = Nothing
                    Dim dToday As Date = Today
                    Dim bSelectCorrectDate As Boolean = True
                    'Find the first posting date used when applying this payment, and make sure we use that posting date if we are quick adjusting an applied payment.
                    For i = 0 To dgMain.Rows.Count - 1
                        Dim curTrans As Common_Objects.ARTransaction = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction)

                        Dim origAppliedPayment As AppliedPaymentDetail = Nothing
                        ' Linear lookup of the original application for this charge by charge ID;
                        ' the first match wins and Nothing means the charge had no prior
                        ' application.
                        For Each orig As AppliedPaymentDetail In mOriginalAppliedPayments
                            If orig.ARChargeTransactionID = curTrans.ID Then
                                origAppliedPayment = orig
                                Exit For
                            End If
                        Next

                        Dim newAmount As Decimal = 0
                        newAmount = CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value))
                        If Not origAppliedPayment Is Nothing Then
                            If origAppliedPayment.AppliedAmount <> newAmount AndAlso newAmount <> 0 Then
                                If dFirstPostingDate < CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate Then
                                    dFirstPostingDate = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate
                                End If
                            End If
                        End If
                    Next
                    ' Every pass either returns False or clears the flag, so the date dialog is
                    ' shown once per save.
                    Do While (bSelectCorrectDate)
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        Using selectApplyToDate As New SharedObjects.frmSelectDate("Select Posting Date for Applied Payment Changes.")
                        selectApplyToDate.SelectedDate = dAppliedPaymentPostingDate

                        If selectApplyToDate.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            dAppliedPaymentPostingDate = selectApplyToDate.SelectedDate
                        Else
                            ' Cancelling the dialog abandons the edit before anything is written.
                            Return False
                        End If
                        End Using

                        ' Only the date part of the latest charge posting date is compared, so the
                        ' chosen day may equal that charge's posting day but not precede it.
                        If dAppliedPaymentPostingDate < dFirstPostingDate.Date Then
                            MsgBox("You cannot use this posting date because it is prior to the charges to which payments are being applied, please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If

                        ' Today carries no time part, so any posting date on the current day is
                        ' accepted.
                        If dAppliedPaymentPostingDate > dToday Then
                            MsgBox("You cannot post applied payments to a future date, please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Return False
                        End If

                        ' When the period is closed the user may override it; accepting sets
                        ' bClosedPeriodOverride, which suppresses the per-row closed-period check
                        ' below.
                        If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurUnitAccount.ClientID, ClosingTypes.ApplyPayments, dAppliedPaymentPostingDate) Then
                            If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, True, "post an applied payment into") Then
                                erMsg = "Transaction Canceled"
                                Return False
                            Else
                                bClosedPeriodOverride = True
                                bSelectCorrectDate = False
                            End If
                        Else
                            bSelectCorrectDate = False
                        End If
                    Loop

                End If

                Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' Rebuilding the stored posting date from year, month and day drops its time of
                ' day, so a stored posting date with a time still matches the picker's value for
                ' the same day.
                bPostChange = (cboPostingCodes.SelectedItem.ID <> mCurTrans.PostingCode.ID Or dtpPostingDate.Value <> CDate(mCurTrans.PostingDate.Year & "/" & mCurTrans.PostingDate.Month & "/" & mCurTrans.PostingDate.Day))
                ' Header updates and applied-payment rewrites happen only when the posting code,
                ' posting date and amount are all unchanged; otherwise this branch is skipped and
                ' the flow goes straight to printing and the later steps.
                If Not (bPostChange _
                        Or CType(xNullFunctions.decNull(txtAmount.Text, 0), Decimal) <> Math.Abs(mCurTrans.Amount)) Then
                    If bARInfoChanged Then
                        ' -1 is sent as the payment type when none is selected.
                        Dim iPaymentTypeID As Integer = -1

                        If Not cboPaymentType.SelectedItem Is Nothing Then
                            iPaymentTypeID = CType(AlmeVo.xNullFunctions.iNull(CType(cboPaymentType.SelectedItem, Common_Objects.ListItem).Value, 1, True), Integer)
                        End If
                        ' Argument order must match the UpdateARTransaction procedure: transaction
                        ' ID, payment type, reference number, description, refund invoice, ACH
                        ' flag, ACH definition, dispute flag, notation and user.
                        sSQL = "EXEC [UpdateARTransaction] " _
                            & AlmeVo.xNullFunctions.iNull(mCurTrans.ID, 1, True) & ", " _
                            & iPaymentTypeID & ", " _
                            & AlmeVo.xNullFunctions.sNull(txtRefNumber.Text, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.sNull(txtDescription.Text, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.iNull(mCurTrans.RefundInvoiceID, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.bNull(chkACH.Checked, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.iNull(mCurACHDefID, 1, True) & "," _
                            & AlmeVo.xNullFunctions.bNull(mCurTrans.InDispute, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.sNull(txtNotation.Text, 1, True) & ", " _
                            & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                        ' A failed header update stops the save before any applied payment is
                        ' touched.
                        If Not Globals.DT.ExecuteSQL(sSQL, erMsg) Then
                            Cursor = Cursors.Default
                            Application.DoEvents()
                            Return False
                        End If

                    End If


                    'Save the applied payments.
                    '----------------------------

                    Dim tempArray As ArrayList
                    ' The in-memory applied-payment list is rebuilt from the grid. Each row adds
                    ' exactly one entry: a reposted application, the unchanged original, or the
                    ' unposted entry built at the end of the loop.
                    CType(mCurTrans, Common_Objects.ARTransaction).AppliedPayments.Clear()
                    For i = 0 To dgMain.Rows.Count - 1
                        Dim bAppliedPaymentTrackingFlag As Boolean = False
                        Dim curTransaction As Common_Objects.ARTransaction = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction)

                        Dim origAppliedPayment As AppliedPaymentDetail = Nothing
                        For Each orig As AppliedPaymentDetail In mOriginalAppliedPayments
                            If orig.ARChargeTransactionID = curTransaction.ID Then
                                origAppliedPayment = orig
                                Exit For
                            End If
                        Next

                        Dim newAmount As Decimal = 0
                        newAmount = CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value))

                        If Not origAppliedPayment Is Nothing Then
                            Dim appliedPaymentPostingDate As Date = dAppliedPaymentPostingDate
                            ' A changed amount first reverses the original application in the
                            ' database; a nonzero new amount is then posted afresh, and an
                            ' unchanged amount keeps the original record as it is.
                            If origAppliedPayment.AppliedAmount <> newAmount Then
                                ''If charge payment reversal is in closed period ask if we want to allow posting to a closed period.
                                If Not bClosedPeriodOverride AndAlso Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurUnitAccount.ClientID, 2, origAppliedPayment.PostingDate) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator")
                                    Dim reverseOrigAppliedPaymentClosedPeriod As Integer = MsgBox("You are attempting to reverse an applied payment transaction in a closed accounting period." & vbCrLf & "Select yes to override this setting and continue posting this transaction." & vbCrLf & "Select No to post this transaction in an open financial period.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, "Confirm")
                                    ' Cancel abandons the save. No moves the reversal to the day
                                    ' after the last closing date for applied payments. Any other
                                    ' answer keeps the date chosen in the dialog.
                                    If reverseOrigAppliedPaymentClosedPeriod = MsgBoxResult.Cancel Then
                                        Cursor = Cursors.Default
                                        Application.DoEvents()
                                        Return False
                                    ElseIf reverseOrigAppliedPaymentClosedPeriod = MsgBoxResult.No Then
                                        appliedPaymentPostingDate = SharedObjects.Globals.CCSettings.GetLastClosingDate(mCurUnitAccount.ClientID, ClosingTypes.ApplyPayments).AddDays(1)
                                    End If
                                    Cursor = Cursors.WaitCursor
                                    Application.DoEvents()
                                End If

                                ' The reversal runs as a parameterised stored procedure keyed by
                                ' the original application's ID, dated with the possibly adjusted
                                ' reversal date and stamped with the current user.
                                tempArray = New ArrayList
                                tempArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, origAppliedPayment.AppliedPaymentID, "@APID", ParameterDirection.Input))
                                tempArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, appliedPaymentPostingDate, "@InputPostingDate", ParameterDirection.Input))
                                tempArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
                                ' A failed reversal stops the save mid-loop, so rows handled
                                ' earlier in this loop remain as already written.
                                If Not Globals.DT.ExecuteSP("[ClearAppliedPaymentByAppliedPaymentID]", CType(tempArray.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), erMsg) Then
                                    Cursor = Cursors.Default
                                    Application.DoEvents()
                                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Return False
                                End If


                                ' A new amount of zero leaves the charge with no posted
                                ' application; the row still gets an in-memory entry at the end of
                                ' the loop.
                                If newAmount > 0 Then
                                    Dim bIsManuallyApplied As Boolean = False
                                    ' The manual/automatic radio choice sets the application type
                                    ' of every application created in this save.
                                    If rManual.Checked Then
                                        bIsManuallyApplied = True
                                    End If

                                    Dim p As New Common_Objects.AppliedPayment(IIf(bIsManuallyApplied, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Manual, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Automatic))
                                    p.ARTransPaymentID = mCurTrans.ID
                                    p.ARTransChargeID = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).ID
                                    p.Amount = CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value))

                                    Dim iDebitGLAcctID As Integer
                                    Dim iDebitCCID As Integer
                                    Dim iGLCCID As Integer
                                    Dim dGLPostingDate As Date

                                    ' GetGLDetails fills the debit account, cost center IDs and a
                                    ' date by reference; the returned date is replaced on the next
                                    ' line.
                                    Call GetGLDetails(dgMain.Rows(i).Tag, iDebitGLAcctID, iDebitCCID, iGLCCID, dGLPostingDate)
                                    dGLPostingDate = dAppliedPaymentPostingDate
                                    ' The GL date is raised to the charge's last application
                                    ' reversal when that is later than the chosen date.
                                    If (CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction)).LastApplicationReversal > dGLPostingDate Then
                                        dGLPostingDate = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).LastApplicationReversal
                                    End If
                                    ' The GL date is then raised to at least the charge's posting
                                    ' day (time stripped). For example, if the chosen date falls
                                    ' before the charge's posting day, the charge's posting day is
                                    ' used.
                                    If dGLPostingDate < CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day) Then
                                        dGLPostingDate = CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day)
                                    End If
                                    '2. Post the Apply Payments GL Entries
                                    Dim apt As New Common_Objects.AppliedPaymentProcess(p, mCurUnitAccount.ClientID, iDebitGLAcctID, iDebitCCID, mCurTrans.CostCenterID, iGLCCID, dGLPostingDate, Nothing, Globals.DT)

                                    ' Moves the application's own PostingDate to any earlier
                                    ' application's reversal date that is later than the GL date,
                                    ' skipping applications whose reversal date equals their
                                    ' original posting date.
                                    For Each appliedPaymentObj As AppliedPaymentObject In CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).AppliedPaymentObjects
                                        If appliedPaymentObj.LastReversalDate > dGLPostingDate And appliedPaymentObj.OrigPostingDate <> appliedPaymentObj.LastReversalDate Then
                                            p.PostingDate = appliedPaymentObj.LastReversalDate
                                        End If
                                    Next
                                    ' Only a successful post adds the application here; a failed
                                    ' post leaves the flag False, so the fallback below records an
                                    ' unposted entry instead of stopping the save.
                                    If apt.Post(Globals.DT, erMsg) Then
                                        mCurTrans.AppliedPayments.Add(p)
                                        bAppliedPaymentTrackingFlag = True
                                    End If

                                End If
                            Else
                                ' An unchanged row keeps its original application object in the
                                ' rebuilt list without any database call.
                                mCurTrans.AppliedPayments.Add(origAppliedPayment)
                                bAppliedPaymentTrackingFlag = True
                            End If

                        Else
                            ' Charges with no prior application get one only when a positive
                            ' amount was entered.
                            If newAmount > 0 Then
                                Dim bIsManuallyApplied As Boolean = False
                                If rManual.Checked Then
                                    bIsManuallyApplied = True
                                End If

                                Dim p As New Common_Objects.AppliedPayment(IIf(bIsManuallyApplied, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Manual, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Automatic))
                                p.ARTransPaymentID = mCurTrans.ID
                                p.ARTransChargeID = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).ID
                                p.Amount = CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value))

                                Dim iDebitGLAcctID As Integer
                                Dim iDebitCCID As Integer
                                Dim iGLCCID As Integer
                                Dim dGLPostingDate As Date

                                Call GetGLDetails(dgMain.Rows(i).Tag, iDebitGLAcctID, iDebitCCID, iGLCCID, dGLPostingDate)
                                '----------------------------------------------------------
                                'Check posting date to decide which debit GL Account to use
                                '-----------------------------------------------------------
                                If mCurTrans.ARBasis = Enums.AccountingBasis.Cash Then
                                    iDebitGLAcctID = mCurTrans.PostingCode.CreditGLAcctID
                                End If

                                ' The GL date starts at the chosen applied-payment date and is
                                ' then raised in turn to the charge's posting day, the charge's
                                ' last application reversal and the payment's own last application
                                ' reversal, so the latest of these wins.
                                dGLPostingDate = dAppliedPaymentPostingDate
                                '2. Post the Apply Payments GL Entries
                                For Each appliedPaymentObj As AppliedPaymentObject In CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).AppliedPaymentObjects
                                    If appliedPaymentObj.LastReversalDate > dGLPostingDate And appliedPaymentObj.OrigPostingDate <> appliedPaymentObj.LastReversalDate Then
                                        p.PostingDate = appliedPaymentObj.LastReversalDate
                                    End If
                                Next
                                If dGLPostingDate < CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day) Then
                                    dGLPostingDate = CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day)
                                End If
                                If dGLPostingDate < CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).LastApplicationReversal Then
                                    dGLPostingDate = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).LastApplicationReversal
                                End If
                                If dGLPostingDate < mCurTrans.LastApplicationReversal Then
                                    dGLPostingDate = mCurTrans.LastApplicationReversal
                                End If
                                Dim apt As New Common_Objects.AppliedPaymentProcess(p, mCurUnitAccount.ClientID, iDebitGLAcctID, iDebitCCID, mCurTrans.CostCenterID, iGLCCID, dGLPostingDate, Nothing, Globals.DT)

                                If apt.Post(Globals.DT, erMsg) Then
                                    mCurTrans.AppliedPayments.Add(p)
                                    bAppliedPaymentTrackingFlag = True
                                End If

                            End If
                        End If
                        ' Reached when the row was not posted or kept: a zero or cleared amount,
                        ' or a failed post. The entry is only added to mCurTrans.AppliedPayments
                        ' and is not posted.
                        If Not bAppliedPaymentTrackingFlag Then
                            Dim bIsManuallyApplied As Boolean = False
                            If rManual.Checked Then
                                bIsManuallyApplied = True
                            End If

                            Dim p As New Common_Objects.AppliedPayment(IIf(bIsManuallyApplied, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Manual, Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Automatic))
                            p.ARTransPaymentID = mCurTrans.ID
                            p.ARTransChargeID = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).ID
                            p.Amount = CDec(AlmeVo.xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value))
                            ' Same date rule as above: at least the charge's posting day, then its
                            ' last application reversal, then any later reversal of an earlier
                            ' application on the charge.
                            Dim dApplyPayDate As Date = dAppliedPaymentPostingDate
                            If dApplyPayDate < CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day) Then
                                dApplyPayDate = CDate(CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Year & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Month & "/" & CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).PostingDate.Day)
                            End If
                            p.PostingDate = dApplyPayDate
                            If dApplyPayDate < CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).LastApplicationReversal Then
                                p.PostingDate = CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).LastApplicationReversal
                            End If
                            For Each appliedPaymentObj As AppliedPaymentObject In CType(dgMain.Rows(i).Tag, Common_Objects.ARTransaction).AppliedPaymentObjects
                                If appliedPaymentObj.LastReversalDate > p.PostingDate And appliedPaymentObj.OrigPostingDate <> appliedPaymentObj.LastReversalDate Then
                                    p.PostingDate = appliedPaymentObj.LastReversalDate
                                End If
                            Next
                            mCurTrans.AppliedPayments.Add(p)
                        End If
                    Next

                    Cursor = Cursors.Default
                    Application.DoEvents()
                    ' The success message appears only on the edit path; new entries report
                    ' nothing here.
                    MsgBox("Transaction Saved", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

                End If

            End If

            ' A print failure is shown to the user but does not make the save fail.
            If chkPrintReceipt.Checked Then
                If Not PrintConfirmationReport(mCurTrans, pd1, erMsg) Then
                    Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox("Confirmation failed to print: " & erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
            End If

            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            '' SEE IF WE NEED TO ADD THIS TO A DEPOSIT
            If Me.bIsNew And gDepositSettings.UseDepositSlips And (CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = Enums.PostingCodeTypes.Normal) And CDec(AlmeVo.xNullFunctions.decNull(txtAmount.Text, 0)) > 0 Then

                Dim iOpenDepositID As Integer = 0
                ' Looks up an open deposit for the client, the posting code's debit GL account and
                ' the user; the AllowMultiple setting is passed through to the lookup.
                sSQL = "EXEC GetOpenDepositID " & AlmeVo.xNullFunctions.iNull(mCurUnitAccount.ClientID, 1, True) & ", " _
                    & AlmeVo.xNullFunctions.iNull(CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).DebitGLAcctID, 1, True) & ", " _
                    & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " _
                    & AlmeVo.xNullFunctions.bNull(Globals.gDepositSettings.AllowMultiple, 1, True)
                If Globals.DT.SelectScalarInteger(sSQL, iOpenDepositID, erMsg) Then
                    ' Zero means no open deposit was found, so the user picks one; closing the
                    ' picker without OK leaves zero and the payment is not added to a deposit.
                    If iOpenDepositID = 0 Then
                        Using frmOpenDepositSelect As New frmSelectOpenDepositRegister(mCurUnitAccount.ClientID, CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).DebitGLAcctID, 0)
                        If frmOpenDepositSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            iOpenDepositID = frmOpenDepositSelect.DepositID
                        End If
                        End Using
                    End If

                    If iOpenDepositID > 0 Then
                        '' Add to deposit
                        Dim dItem As New Common_Objects.DepositItem
                        With dItem
                            .DepositID = iOpenDepositID
                            ' The deposit item takes the negated transaction amount, so a payment
                            ' stored as -150 is deposited as 150.
                            .Amount = mCurTrans.Amount * -1
                            .CheckNumber = mCurTrans.RefNumber
                            .GLTransactionID = mCurTrans.GLTransactionID
                            .Payer = mCurUnitAccount.PrimaryContact.DisplayName
                            ' A failed deposit item save is only reported; the save still
                            ' continues and can return True.
                            If Not .Save(erMsg) Then
                                Cursor = Cursors.Default
                                Application.DoEvents()
                                MsgBox("Payment could not be added to the deposit: " & erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If
                        End With
                    End If
                End If
            End If


            ' Set before the delinquency and rental steps, so it stays True even if one of those
            ' later steps returns False.
            mbTransactionsAdded = True

            '' CHECK IF A DELINQ PROCESS SHOULD CLOSE
            Dim ds As New DataSet
            ' Loads the account's open delinquency processes; a load failure fails the save even
            ' though the payment is already written.
            sSQL = "EXEC [LoadDelinquencyOpenProcessesByUnitAccount] " & AlmeVo.xNullFunctions.iNull(mCurUnitAccount.ID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(mCurUnitAccount.ClientID, 1, True)
            If Not Globals.DT.SelectFill(sSQL, "OpenDelinquencyProcesses", ds, erMsg) Then
                Cursor = Cursors.Default
                Application.DoEvents()
                Return False
            End If
            ' Only processes whose delinquent amount is now zero and that are flagged AutoClose
            ' are closed; other open processes are left as they are.
            For Each dr As DataRow In ds.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                If CBool(AlmeVo.xNullFunctions.bNull(dr("AutoClose"), 0, True)) Then
                    ' An action is logged on the process before CloseDelinquency runs, so a failed
                    ' close can leave the logged action behind with the process still open.
                    Dim dDelinq As New Common_Objects.DelinquencyAction(CInt(AlmeVo.xNullFunctions.iNull(dr("DelinquencyID"), 0, True)), 0)
                    dDelinq.Action = "Auto close delinquency process. Balance of $0.00"
                    dDelinq.ActionDate = Today
                    If Not dDelinq.Save(erMsg, Globals.DT) Then
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        Return False
                    End If

                    Dim tempArray As New ArrayList
                    tempArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, dDelinq.DelinquencyID, "@DelinquencyID", ParameterDirection.Input))
                    tempArray.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
                    If Not Globals.DT.ExecuteSP("CloseDelinquency", CType(tempArray.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), erMsg) Then
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        Return False
                    End If

                End If
            Next

            ' An exception from the rental step or a False result from
            ' BuildRentalOwnerARTransactions fails the save.
            Try

                ' Runs only when the management company uses rentals and this account is flagged
                ' as a rental account.
                If Globals.gMgmtCO.UseRental And mRentalUnitAccount Then
                    Dim armod As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                    If Not armod.BuildRentalOwnerARTransactions(Globals.DT, mCurUnitAccount.ID, 0, erMsg) Then
                        Return False
                    End If
                End If
            Catch ex As Exception
                'This function did not process like expected.
                erMsg = ex.Message
                Return False
            End Try
            ' Will process the rental fees for an Owner Unit if this is a rental unit. 

            Cursor = Cursors.Default
            Application.DoEvents()
            ' Reaching here means every step that can fail the save has succeeded; deposit and
            ' print failures were only reported.
            Return True

        Catch ex As Exception
            ' Any unexpected exception returns False with its message in erMsg. Finally restores the
            ' cursor on every path, including the early returns.
            erMsg = ex.Message
            Return False
        Finally
            Cursor = Cursors.Default
            Application.DoEvents()
        End Try

    End Function

#End Region 'Save'
End Class
