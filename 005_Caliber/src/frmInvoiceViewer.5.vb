' Keeps a per-bank-account balance column in the invoice grid current as invoices are checked, and
' decides whether the pay action is enabled. GetBankBalances rebuilds the shared arBankBalances
' list in two passes: first it sums the checked, payable invoices for each account, fetching a
' starting balance from the database the first time an account appears; then it writes the
' remaining balance and a row color back into the grid. Grid events (sort, check-box change, end
' of check-all) call it with one client ID, or 0 for all clients, and then re-evaluate
' bbPayInvoices. mbCheckingAll is true while a check-all runs, so per-cell changes skip the
' recalculation until CheckingAllEnded runs it once. DisableReorder stays true while values are
' written, so any sort raised in that window returns early from dgMain_AfterSorted.
Imports Caliber.Global.GlobalRoutines
Imports Caliber.Global
Imports System.Data.SqlClient
Imports Caliber.Base.Global
Imports AlmeVo
Imports Caliber.Base
Imports Caliber.Base.Enums
Imports CaliberData
Imports SharedObjects.Globals
Imports APApplicationLayer
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports SharedObjects

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Variable Declaration"
#End Region
#Region " Form Level Functions"

#Region " Balance Tracker Stuff"
    ''' <summary>
    ''' A clntID of 0 covers every row; any other value limits both passes to rows whose ClientID
    ''' tag equals it. Nothing happens unless the bbShowBalances toolbar button is checked. Entries
    ''' in arBankBalances survive between calls and only TotalApplied is reset, so an account's
    ''' CurrentBalance is queried just once for the life of the list.
    ''' </summary>
    Private Sub GetBankBalances(ByVal clntID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me), clntID)
        Dim sStoredProc As String = ""
        Dim siRecordsAffected As String = ""
        Dim TotalApplied As Decimal
        Dim i, iIndex As Integer
        Dim bIsNew As Boolean = False
        Dim bb As BankBalance
        Dim bbItem As BankBalance
        Dim p_row As Windows.Forms.DataGridViewRow

        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            sStoredProc = ""
            If GetToolStripButtonChecked_THREADSAFE(toolbar, bbShowBalances) Then 'check to see if it is turned on
                siRecordsAffected = ""
                iIndex = 0
                SetDGColumnVisible_THREADSAFE(dgMain, colBankBalance, True)
                'reset bank balances
                For Each bbItem In arBankBalances
                    bbItem.TotalApplied = 0
                Next
                'Now build the collection
                Dim dgr As ControlsLib.DJDataGridViewRow

                For Each dgr In dgMain.AllRows
                    iIndex = iIndex + 1
                    ' The percentage uses floating division, e.g. row 3 of 12 gives 3 * 100 / 12 =
                    ' 25. With no rows the loop body never runs, so the division by the row count
                    ' is never reached.
                    SetToolStripProgressBarVAlue_THREADSAFE(toolbar, bbpbMain, iIndex * 100 / GetDGRowCount_THREADSAFE(dgMain))
                    SetToolStripLabelText_THREADSAFE(toolbar, bbsbMain, "Calculating " & iIndex & " of " & GetDGRowCount_THREADSAFE(dgMain))
                    ' A null ClientID tag is read as 0.
                    If (xNullFunctions.iNull(dgr.Tag("ClientID"), 0) = clntID) Or (clntID = 0) Then 'Only worry about clients in our main collection
                        ' A row counts only if its check cell is true (null is read as false) and
                        ' its status is at or below PromisedToPay in enum order or is ChargeBack.
                        ' PrelimInvoice is excluded explicitly, even where it would pass the range
                        ' test.
                        Dim IStatus As InvoiceStatuses = dgr.Tag("Status")
                        'check for active and if the current invoice is checked
                        If (xNullFunctions.bNull(dgMain.GetCellValue(dgr, colCheck.Index), False)) And ((IStatus <= InvoiceStatuses.PromisedToPay) Or (IStatus = InvoiceStatuses.ChargeBack)) And Not (IStatus = InvoiceStatuses.PrelimInvoice) Then
                            'Find the Bank Account ID for each row
                            bIsNew = True
                            ' TotalApplied is reused as the output variable of the scalar balance
                            ' query below.
                            TotalApplied = 0
                            ' Each checked row adds to the matching account's total. A chargeback
                            ' adds its RemainingBalance and any other status adds its
                            ' InvoiceAmount. For example, checked invoices of 100 and 250 on one
                            ' account give a TotalApplied of 350.
                            For Each bb In arBankBalances 'Loop through the bank balance collection
                                If bb.AccountID = dgr.Tag("BankAccountID") Then 'if there is a match
                                    bb.TotalApplied +=
                                        IIf(IStatus = InvoiceStatuses.ChargeBack, xNullFunctions.decNull(dgr.Tag("RemainingBalance")), xNullFunctions.decNull(dgr.Tag("InvoiceAmount")))
                                    bIsNew = False
                                End If
                            Next
                            ' This is the first row for an account not yet in the list. The query
                            ' is built by joining the integer client and account IDs into the
                            ' text. It uses this row's ClientID, so later rows of other clients on
                            ' the same account reuse that balance.
                            If bIsNew Then
                                'Not in the collection
                                sStoredProc = "EXEC GetAccountBalance " & xNullFunctions.iNull(dgr.Tag("ClientID"), 0) & ", " & xNullFunctions.iNull(dgr.Tag("BankAccountID"), 0)
                                Globals.DT.SelectScalarObject(sStoredProc, TotalApplied, "sng", siRecordsAffected)
                                'create the new bank balance
                                bb = New BankBalance
                                bb.AccountID = xNullFunctions.iNull(dgr.Tag("BankAccountID"), 0)
                                bb.CurrentBalance = TotalApplied
                                bb.TotalApplied = IIf(IStatus = InvoiceStatuses.ChargeBack, xNullFunctions.decNull(dgr.Tag("RemainingBalance")), xNullFunctions.decNull(dgr.Tag("InvoiceAmount")))
                                arBankBalances.Add(bb)
                            End If
                        End If
                    End If
                Next
                'reset the progress bar
                iIndex = 0
                SetToolStripProgressBarVAlue_THREADSAFE(toolbar, bbpbMain, 0)
                ' Held true while cells and colors are written so that dgMain_AfterSorted exits
                ' early instead of calling back into this method.
                dgMain.DisableReorder = True
                ' The second pass paints every in-scope row whose account has an entry, checked or
                ' not. Rows with no matching entry keep their earlier value and color.
                For Each p_row In dgMain.AllRows
                    iIndex = iIndex + 1
                    SetToolStripProgressBarVAlue_THREADSAFE(toolbar, bbpbMain, iIndex * 100 / GetDGRowCount_THREADSAFE(dgMain))
                    SetToolStripLabelText_THREADSAFE(toolbar, bbsbMain, "Applying " & iIndex & " of " & GetDGRowCount_THREADSAFE(dgMain))
                    If (xNullFunctions.iNull(p_row.Tag("ClientID"), 0) = clntID) Or (clntID = 0) Then
                        For Each bbItem In arBankBalances
                            If bbItem.AccountID = xNullFunctions.iNull(p_row.Tag("BankAccountID"), 0) Then 'if there is a match
                                ' The displayed value is CurrentBalance minus TotalApplied. A
                                ' balance of 1,000 with 350 applied shows 650; with 1,200 applied
                                ' it shows -200 and the row turns DarkRed.
                                dgMain.SetCellValue(p_row, colBankBalance.Index, bbItem.CurrentBalance - bbItem.TotalApplied)
                                If (bbItem.CurrentBalance - bbItem.TotalApplied) < 0 Then
                                    dgMain.SetCustomColor(p_row, Color.DarkRed)
                                Else
                                    ' A non-negative balance gives LightSalmon when the
                                    ' InsurancePaymentHold flag is set and Transparent otherwise,
                                    ' which clears any earlier DarkRed.
                                    If xNullFunctions.bNull(p_row.Tag("InsurancePaymentHold"), False) Then
                                        dgMain.SetCustomColor(p_row, Color.LightSalmon)
                                    Else
                                        dgMain.SetCustomColor(p_row, Color.Transparent)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                ' Sorting is re-enabled and the progress bar and label are cleared once both
                ' passes finish.
                dgMain.DisableReorder = False
                SetToolStripProgressBarVAlue_THREADSAFE(toolbar, bbpbMain, 0)
                SetToolStripLabelText_THREADSAFE(toolbar, bbsbMain, "")
            End If
        Catch ex As Exception
            ' The fault is logged and rethrown. The grid event handlers that call this method
            ' catch it and show it in a message box.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub


    ''' <summary>
    ''' After a user sort, balances are recomputed for all clients if the balances button is down.
    ''' The handler returns at once while GetBankBalances holds DisableReorder.
    ''' </summary>
    Private Sub dgMain_AfterSorted() Handles dgMain.AfterSorted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            If dgMain.DisableReorder Then Exit Sub
            'Clear availablae balance
            If bbShowBalances.Down Then
                GetBankBalances(0)
            End If
        Catch ex As Exception
            ' As an event handler it shows the error to the user rather than rethrowing it.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on any cell does the same as clicking the View button.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me), sender, e)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            bbView.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Only changes in the check column react, and only outside a check-all. A RowIndex of -1
    ''' recalculates for all clients. Otherwise the row's ClientID tag is passed to GetBankBalances
    ''' without a null default.
    ''' </summary>
    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me), sender, e)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Dim row As ControlsLib.DJDataGridViewRow
        Try
            'Check to see what the current bank balance is
            If dgMain.Columns(e.ColumnIndex) Is colCheck And mbCheckingAll = False Then
                If e.RowIndex > -1 Then
                    row = dgMain.AllRows(e.RowIndex)
                    GetBankBalances(row.Tag("ClientID"))
                Else
                    GetBankBalances(0)
                End If
                ' The pay button is re-evaluated after every single check change, whether or not
                ' balances are shown.
                bbPayInvoices.Enabled = PayInvoicesEnabled()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Finds the filter's position by comparing each item's text with the current EditValue,
    ''' returning the first match or -1 if none matches.
    ''' </summary>
    Private Function GetComboBoxSelectedIndex() As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim cbo As RepositoryItemComboBox = bbcboFilters.Edit
            For i As Integer = 0 To cbo.Items.Count - 1
                If cbo.Items(i).ToString = bbcboFilters.EditValue Then
                    Return i
                End If
            Next
            Return -1
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Function

    ''' <summary>
    ''' Selects the filter by text. GetComboBoxSelectedIndex later maps that text back to an index,
    ''' so the text must match an item exactly to give a non-negative index.
    ''' </summary>
    Friend Sub SetSelectedStatus(ByVal statusText As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me), statusText)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            bbcboFilters.EditValue = statusText
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Returns true only when the selected filter is at index 9 or 12, the user has the "Pay
    ''' Invoices" role property, and at least one row is checked. The scan stops at the first
    ''' checked row.
    ''' </summary>
    Private Function PayInvoicesEnabled() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            ' Or and And do not short-circuit, so the combo is scanned twice and the role is
            ' checked even when neither index matches.
            If (GetComboBoxSelectedIndex() = 9 Or GetComboBoxSelectedIndex() = 12) And SharedObjects.Globals.gUsr.CheckRoleProperty("Pay Invoices") Then
                Dim row As ControlsLib.DJDataGridViewRow
                For Each row In dgMain.AllRows
                    If CBool(dgMain.GetCellValue(row, colCheck.Index)) Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Function

    ''' <summary>
    ''' Runs once a check-all finishes. It clears the flag that suppressed per-cell recalculation,
    ''' then does one full recalculation and one pay-button update.
    ''' </summary>
    Private Sub dgMain_CheckingAllEnded() Handles dgMain.CheckingAllEnded
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            mbCheckingAll = False
            If bbShowBalances.Down Then
                GetBankBalances(0)
            End If
            bbPayInvoices.Enabled = PayInvoicesEnabled()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

    ''' <summary>
    ''' Setting this flag makes dgMain_CellValueChanged ignore the check changes raised while a
    ''' check-all is in progress.
    ''' </summary>
    Private Sub dgMain_CheckingAllStarted() Handles dgMain.CheckingAllStarted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            mbCheckingAll = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The Try block is empty, so this handler only records entry and elapsed time.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod,
            GlobalRoutines.GetCurrentFormAndActiveTab(Me), sender, e)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' stop timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds,
                GlobalRoutines.GetCurrentFormAndActiveTab(Me))
        End Try
    End Sub

#End Region
End Class
