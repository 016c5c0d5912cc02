' Event handlers for the rental unit transaction ledger form: a toolbar toggle that shows, hides
' or docks a notes window, and a menu action that posts a partial credit against a selected
' charge. The notes window is held in the form's fNotes field, created on first use and then
' hidden rather than closed, so later toggles reuse the same instance. The partial credit path
' first posts a negative AR transaction through TransactionProcess. It then clears or reposts
' applied payments when the credit exceeds the charge's open balance, and finally links credit and
' charge with an AppliedPayment posted through AppliedPaymentProcess. Every handler wraps its body
' in the same pattern: it logs entry, times the call with a stopwatch, logs and rethrows any
' exception, and logs elapsed milliseconds in Finally.
Imports APVBCheckPrinting.Checks
Imports Caliber.Common_Objects
Imports CaliberData
Imports CaliberData.Data
Imports CaliberData.GeneralLedgerEntry
Imports CaliberPrinting
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Microsoft.Office.Interop
Imports ThirdPartyPrinting
Imports BelteLin.ARAutomation
Imports CalcAPIs
Imports DevExpress.XtraReports.UI
Imports Caliber.Common_Objects.AppliedPayment
Imports CaliberData.ARTransaction
Imports System.Drawing.Printing
Imports CaliberData.UnitAccount
Imports System.Windows.Forms
Imports System.Runtime
Imports Reports
Imports DevExpress.Utils
Imports ControlsLib


Partial Public Class frmRentalUnitTransactionAccount
    Inherits XtraForm


#Region "fNotes_Subs"
    ''' <summary>
    ''' Toggles the notes window from the toolbar button's Down state. A plain click creates the
    ''' window on first use, placing it under this form at the same width, and later clicks show or
    ''' hide the existing instance.
    ''' </summary>
    Private Sub tsbNotes_Click(sender As Object, e As EventArgs) Handles tsbNotes.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try

            ' Only an exact Ctrl modifier, with a notes window already created, takes this branch.
            ' It docks the window across the top of this form, 80 pixels down and 200 high, and
            ' never hides it; releasing the toggle with Ctrl held leaves the window as it is.
            If ModifierKeys = Keys.Control AndAlso fNotes IsNot Nothing Then
                If tsbNotes.Down Then
                    fNotes.Location = New Point(Me.Left, Me.Top + 80)
                    fNotes.Size = New Size(Me.Width, 200)
                    fNotes.Show()
                    fNotes.BringToFront()
                End If
            Else
                If tsbNotes.Down Then
                    If fNotes Is Nothing Then
                        fNotes = New frmNotesHolder(New Point(Me.Left, Me.Bottom), Me.Width)
                        fNotes.LoadForm()
                        fNotes.Show()
                        ' The new window starts at this form's bottom edge. If its top falls below
                        ' the working area height, it is moved up so its bottom lines up with this
                        ' form's bottom and stays on screen.
                        Dim l = fNotes.Location
                        If l.Y > Screen.GetWorkingArea(Me).Height Then
                            fNotes.Location = New Point(fNotes.Left, Me.Bottom - fNotes.Height)
                        End If

                    Else
                        fNotes.Show()
                    End If
                Else
                    If fNotes IsNot Nothing Then
                        fNotes.Hide()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try


    End Sub
    ''' <summary>
    ''' Turns a close of the notes window into a hide, so the fNotes instance survives and the next
    ''' toggle reuses it.
    ''' </summary>
    Private Sub fNotes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles fNotes.FormClosing
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            e.Cancel = True
            fNotes.Hide()
            ' Resets the toolbar toggle so the button state matches the now hidden window;
            ' otherwise the next click would hide an already hidden window.
            tsbNotes.Down = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' Body is empty, so only the entry and timing log calls run when the notes window moves.
    ''' </summary>
    Private Sub fNotes_LocationChanged(sender As Object, e As EventArgs) Handles fNotes.LocationChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' Body is empty, so only the entry and timing log calls run when the notes window is resized.
    ''' </summary>
    Private Sub fNotes_SizeChanged(sender As Object, e As EventArgs) Handles fNotes.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub


#End Region


    ''' <summary>
    ''' Posts a partial credit against the first selected charge in three stages: post the credit
    ''' memo, free up applied payments if the open balance cannot absorb the credit, then apply the
    ''' credit to the charge. Each stage reports failure through errorMsg and exits, and work
    ''' already posted by an earlier stage stays in place.
    ''' </summary>
    Private Sub mniPartialCreditReversal_Click(sender As Object, e As EventArgs) Handles mniPartialCreditReversal.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            If gvmain.SelectedRowsCount > 0 Then
                Dim sql As String = ""
                ' The first selected grid row index is used directly as the ARTCollection index,
                ' so grid rows and collection order must match.
                Dim Charge As Common_Objects.ARTransaction = ARTCollection.Item(gvmain.GetSelectedRows()(0))
                Dim frm As New frmPartialCredit(mCurUnitAccount.ClientID, Charge)
                If frm.ShowDialog <> DialogResult.Cancel Then
                    Dim CM As Common_Objects.ARTransaction = New Common_Objects.ARTransaction
                    Dim PC As CaliberData.PostingCode = Nothing
                    Dim errorMsg As String = ""
                    ' A credit equal to the whole charge is handed to the full reversal menu
                    ' action instead, after the user confirms; declining posts nothing.
                    If frm.CreditAmount = Charge.Amount Then
                        If MsgBox("You are attempting to post a partial reversal for the full amount of the original charge.  This would be a charge reversal, would you like to continue and reverse the full charge?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                            Exit Sub
                        Else
                            ReverseEntryToolStripMenuItem.PerformClick()
                            Exit Sub
                        End If
                    Else
                        ' The credit needs a posting code that inverts the charge's code; without
                        ' one nothing is posted.
                        If Not GetInversePostingCodeForCredit(Charge.PostingCode, PC, errorMsg) Then
                            MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                            Exit Sub
                        End If
                        ' The credit is stored as a negative amount; later steps use Math.Abs to
                        ' get the positive size of the credit.
                        CM.Amount = frm.CreditAmount * -1
                        ' The accounting basis comes from the client's current setting, while the
                        ' GL account choice further down uses the charge's own ARBasis.
                        CM.ARBasis = SharedObjects.Globals.GetClientARBasis(Charge.ClientID)
                        CM.CCID = Charge.CCID
                        CM.CostCenterID = Charge.CostCenterID
                        CM.Description = frm.Description
                        CM.GroupID = Charge.GroupID
                        CM.ClientID = Charge.ClientID
                        CM.Source = TransactionSources.System
                        CM.TAcctID = Charge.TAcctID
                        CM.UnitAccountID = Charge.UnitAccountID
                        CM.PostingCode = PC
                        CM.PostingCodeID = PC.ID
                        CM.PostingDate = frm.PostingDate
                        CM.PartialCreditReversal = True
                        ' Flags the transaction as a partial reversal and records the original
                        ' charge's ID on it.
                        CM.PartialReversalID = Charge.ID
                        CM.PaymentType = PaymentTypes.CreditAdjustment
                        CM.SupportingText = frm.Reason

                        Dim TAL As ArrayList = New ArrayList
                        TAL.Add(CM)
                        Dim T As New Common_Objects.TransactionProcess(TAL, CM.Amount, CM.PostingCode, CM.Description, CM.PostingDate, GLSources.System, False, CM.CostCenterID)
                        ' Posting the credit memo comes first; if it fails, no applied payments
                        ' are touched and no application is created.
                        If Not T.PostAR(DT, 0, errorMsg, False) Then
                            MsgBox(errorMsg, vbExclamation + vbApplicationModal, gBrandName)
                            Exit Sub
                        End If
                        ' The open balance (amount minus already applied) is smaller than the
                        ' credit, so applied payments on this charge are cleared or reposted for
                        ' the part of the credit above that open balance. For example, a charge of
                        ' 100 with 80 applied has 20 open, and a credit of 50 takes this path and
                        ' clears 30.
                        If Charge.Amount - Charge.AppliedAmount < Math.Abs(CM.Amount) Then
                            Dim DS As DataSet = New DataSet
                            sql = "EXEC [LoadAppliedPaymentsByChargeTransactionID] " & xNullFunctions.iNull(Charge.ID, 1, True)
                            ' errorMsg is shared across steps and is cleared here so the
                            ' SelectFill result can be checked on its own.
                            errorMsg = ""
                            DT.SelectFill(sql, "APDetail", DS, errorMsg)
                            If errorMsg <> "" Then
                                MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                                Exit Sub
                            End If
                            ' CurCreditRev is the charge's open balance; RemainingToClear is the
                            ' part of the credit the open balance cannot absorb.
                            Dim CurCreditRev As Decimal = Charge.Amount - Charge.AppliedAmount
                            Dim RemainingToClear As Decimal = Math.Abs(CM.Amount) - CurCreditRev
                            Dim ClearedPartialCredit As Boolean = False
                            ' First pass: the first applied payment that is not itself a partial
                            ' credit reversal and matches the amount to clear exactly is cleared as
                            ' of the credit's posting date.
                            For Each dr As DataRow In DS.Tables("APDetail").Select("PartialCreditReversal = 0 AND Amount = " & xNullFunctions.decNull(RemainingToClear, 1, True, Nothing))
                                sql = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(dr("ID"), 1, True) & ", " & xNullFunctions.dNull(CM.PostingDate, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                                DT.ExecuteSQL(sql, errorMsg, Nothing)
                                If errorMsg <> "" Then
                                    MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                                    Exit Sub
                                End If
                                ClearedPartialCredit = True
                                Exit For
                            Next
                            If Not ClearedPartialCredit Then
                                ' Second pass, only when no exact match was found. Payments are
                                ' walked in table order and the remaining amount is carried from
                                ' one row to the next. For example, with 50 to clear and
                                ' payments of 30 then 40, the 30 is cleared and 20 remains. The 40
                                ' is then cleared and reposted at 20.
                                For Each dr As DataRow In DS.Tables("APDetail").Select("PartialCreditReversal = 0")
                                    ' A payment larger than the remainder is cleared and reposted
                                    ' for the difference, which ends the loop. For example, 50 to
                                    ' clear against a single payment of 80 reposts it at 30.
                                    If xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) > RemainingToClear Then
                                        Dim RepostAmount As Decimal = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) - RemainingToClear
                                        sql = "EXEC [ClearAndRepostAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(dr("ID"), 1, True) & ", " & xNullFunctions.dNull(CM.PostingDate, 1, True) & "," & xNullFunctions.decNull(RepostAmount, 1, True, Nothing) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                                        DT.ExecuteSQL(sql, errorMsg, Nothing)
                                        If errorMsg <> "" Then
                                            MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                                            Exit Sub
                                        End If
                                        RemainingToClear -= xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                        ClearedPartialCredit = True
                                    ElseIf xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) = RemainingToClear Then
                                        sql = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(dr("ID"), 1, True) & ", " & xNullFunctions.dNull(CM.PostingDate, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                                        DT.ExecuteSQL(sql, errorMsg, Nothing)
                                        If errorMsg <> "" Then
                                            MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                                            Exit Sub
                                        End If
                                        RemainingToClear -= xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                        ClearedPartialCredit = True
                                    Else
                                        sql = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(dr("ID"), 1, True) & ", " & xNullFunctions.dNull(CM.PostingDate, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                                        DT.ExecuteSQL(sql, errorMsg, Nothing)
                                        If errorMsg <> "" Then
                                            MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                                            Exit Sub
                                        End If
                                        RemainingToClear -= xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                                    End If
                                    ' Stops at the first payment that covers the remainder; if
                                    ' every payment is smaller, all of them are cleared and the
                                    ' loop runs out.
                                    If ClearedPartialCredit Then Exit For
                                Next
                            End If

                        End If
                        ' Applies the credit to the charge as a ChargeReversal for the credit's
                        ' positive amount, linking the charge ID and the credit memo ID.
                        Dim APP As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.ChargeReversal)
                        APP.Amount = Math.Abs(CM.Amount)
                        APP.ARTransChargeID = Charge.ID
                        APP.ARTransPaymentID = CM.ID
                        Dim postdates As New ArrayList()
                        postdates.Add(Charge.PostingDate)
                        postdates.Add(CM.PostingDate)

                        ' The earliest allowed date is the day after the client's last month
                        ' closing, truncated to midnight.
                        Dim minimumdate As Date = SharedObjects.Globals.CCSettings.GetLastClosingDate(Charge.ClientID, ClosingTypes.Month).AddDays(1)
                        minimumdate = New Date(minimumdate.Year, minimumdate.Month, minimumdate.Day, 0, 0, 0)
                        postdates.Add(minimumdate)

                        ' The charge date, the credit date and that minimum date are sorted with
                        ' DateSorter, and the last entry is used as the application date. If the
                        ' credit is dated inside a closed month, the day after the close is used
                        ' instead.
                        postdates.Sort(New BelteLin.ARAutomation.DateSorter)
                        Dim maxdate As Date = CDate(postdates(postdates.Count - 1))
                        maxdate = New Date(maxdate.Year, maxdate.Month, maxdate.Day, 0, 0, 0)
                        APP.PostingDate = maxdate

                        ' Debit goes to the charge's debit GL account. On a cash basis charge the
                        ' credit side uses the charge code's credit account; otherwise it uses the
                        ' credit memo code's credit account.
                        Dim TP = New AppliedPaymentProcess(APP, CM.ClientID, Charge.PostingCode.DebitGLAcctID, CInt(IIf(Charge.ARBasis = AccountingBasis.Cash, Charge.PostingCode.CreditGLAcctID, CM.PostingCode.CreditGLAcctID)), CM.CostCenterID, Charge.CostCenterID, maxdate, GLSources.System)
                        If Not TP.Post(DT, errorMsg) Then
                            MsgBox(errorMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, gBrandName)
                            Exit Sub
                        End If
                        ' Reloads the ledger so the new credit, its application and any cleared or
                        ' reposted payments show in the grid.
                        LoadTransactionAccount_THREADED()

                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            ' Rethrows after logging, so the caller still sees the exception.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try


    End Sub

End Class
