' Handles the Save & New button of the journal entry form. It validates the grid lines and header
' fields, can store the entry as a memorized recurring entry, posts it, offers a report, and then
' clears the form for the next entry. IsValidated runs its checks in a fixed order and returns
' False at the first failure, usually after a message box, though some checks only warn and let
' the user go on. Both methods log entry, faults and elapsed time through the method timer and
' rethrow any exception.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports SharedObjects
Imports System.IO
Imports CaliberData.Models
Imports Microsoft.Web.WebView2.Core
Imports Caliber.Base.Extensions
Imports Caliber.Base.Models
Imports System.Reflection
Imports Validation
Imports AlmeVo


Partial Public Class frmJournalEntryDX
    Inherits XtraForm


#Region "Global/Module level variables"

#End Region


#Region "Save/Cancel methods"

    ''' <summary>
    ''' Clears the form only when validation passes, but the focus, balance, client-loaded and
    ''' recurring-settings resets below run in either case.
    ''' </summary>
    Private Sub btnSaveNew_Click(sender As Object, e As EventArgs) Handles btnSaveNew.Click

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries", sender, e)
        Dim sw = Stopwatch.StartNew()
        Try

            If IsValidated() Then

                ' Set True only when the entry is saved as recurring and the user declines to post
                ' it now; the form is still cleared afterwards.
                Dim skipPosting As Boolean = False

                Dim result As Boolean
                Dim msg As String
                Dim myPrompt As String
                Dim myCaption As String
                myPrompt = "Do you wish to print a report for this set of Journal Entries?"
                myCaption = "Print"

                If chkRecurring.Checked = True Then
                    ' The recurring entry is saved before posting is attempted, so it stays saved
                    ' even if PostEntry then fails.
                    SaveRecurringEntry()

                    If MsgBox(
                            "You have saved this as a memorized journal entry.  Do you also want to post this entry now?",
                            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Post Entry Now") = MsgBoxResult.No Then
                        skipPosting = True
                    End If
                End If

                If Not skipPosting Then

                    msg = ""
                    ' On failure msg is shown and Exit Sub keeps the grid and fields as they are
                    ' so the user can correct them and retry; the Finally block still logs the
                    ' timing, but the focus and balance resets below are skipped.
                    result = PostEntry(msg)
                    If result = False Then

                        MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub

                    Else

                        If MsgBox(myPrompt, MsgBoxStyle.Question + MsgBoxStyle.YesNo, myCaption) = MsgBoxResult.Yes Then
                            result = PrintReport(msg)
                            ' A False result with an empty msg gives no message.
                            If (result = False) AndAlso (msg <> "") Then
                                MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                            End If
                        End If

                    End If

                End If

                ' Reached after a successful post or a skipped one. The recurring category goes
                ' back to index 1, not -1 like the other combos, and the schedule fields are reset
                ' so the next entry starts without a schedule.
                mDTMaster.Rows.Clear()
                dtpPostingDate.Value = Date.Today
                cboClients.SelectedIndex = -1
                cboCodes.SelectedIndex = -1
                cboRecCategories.SelectedIndex = 1
                chkRecurring.Checked = False
                mSchFrequency = 0
                mSchStartDate = CDate(dNull(Nothing))
                mSchEndType = 0
                mSchEndDate = CDate(dNull(Nothing))
                chkAutoReverse.Checked = False
                chkAutoReverse.Enabled = True

                ' Removes the file named by mFileName if one exists.
                If IO.File.Exists(mFileName) Then IO.File.Delete(mFileName)


            End If

            ' Focus goes to whichever of the client and code panels sits further left.
            If pnlClient.Left < pnlCode.Left Then
                cboClients.Focus()
            Else
                cboCodes.Focus()
            End If

            ' Recalculates lblBalance from the current grid rows; IsValidated reads that label.
            UpdateBalance()
            mLastClientIDLoaded = 0

            ' A fresh settings object keeps the next entry from reusing the previous recurring
            ' schedule.
            recSettings = New RecurringGLSetting

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    Private Function IsValidated() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Make Journal Entries")
        Dim sw = Stopwatch.StartNew()
        Try
            'required field validation
            If curClientID <= 0 Then
                MsgBox("You must first select a valid client.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Return False
            End If

            ' The label text must convert to zero; the grid totals are checked again further down.
            If decNull(lblBalance.Text) <> 0 Then
                MsgBox("This GL Entry is not in balance (debits <> credits).  Please adjust then try again.", MsgBoxStyle.Exclamation, "Validation Error")
                Return False
            End If

            If SharedObjects.Globals.CCSettings.ForceCostCenters(curClientID) = True Then

                ' When the client requires cost centers, every row with a DataRow needs a nonzero
                ' Cost Center. Rows where GetDataRow returns Nothing are skipped.
                For i = 0 To Me.gvMain.RowCount - 1

                    Dim drGL As DataRow = Me.gvMain.GetDataRow(i)

                    If Not drGL Is Nothing Then

                        If iNull(gvMain.GetRow(i)("Cost Center"), 0, True) = 0 Then

                            MsgBox("The specified client requires Cost Centers for all transactions. Please specify a Cost Center for all transactions.", MsgBoxStyle.Information, "Validation Error")
                            Return False

                        End If

                    End If
                Next

            End If

            Dim dVal As New Validation.DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)
            ' The time is stripped so only the day is checked. A failure is a Yes/No prompt, so
            ' the user can accept the date anyway.
            If dVal.ValidateDate(New Date(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0), Date.Today) = False Then
                If MsgBox(dVal.ErrorMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                    Return False
                End If
            End If

            If SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(curClientID, Enums.ClosingTypes.GL, dtpPostingDate.Value) = False Then
                ' For a closed GL period, the shared prompt decides; False cancels the save.
                If SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then
                    MsgBox("Transaction was canceled.", MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
            End If

            Dim totalCredits As Decimal = 0
            Dim totalDebits As Decimal = 0
            ' Totals are summed as rows are checked, and the first bad row stops the save. Checks
            ' go in this order: missing account, both sides filled, neither filled, negative. For
            ' example, Debit -50 with Credit 20 fails at the both-sides check, while Debit -50
            ' with Credit 0 reaches the negative check.
            For i = 0 To Me.gvMain.RowCount - 1

                Dim drGL As DataRow = Me.gvMain.GetDataRow(i)

                If Not drGL Is Nothing Then

                    totalCredits += decNull(gvMain.GetRow(i)("Credit"))
                    totalDebits += decNull(gvMain.GetRow(i)("Debit"))

                    If iNull(gvMain.GetRow(i)("General Ledger Account"), 0, True) = 0 Then

                        MsgBox("There is at least one line item that is missing an account.  Please adjust then try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        Return False

                    End If

                    If decNull(gvMain.GetRow(i)("Debit")) <> 0 And decNull(gvMain.GetRow(i)("Credit")) <> 0 Then

                        MsgBox("There is at least one line item that has a debit value and a credit value.  Please adjust then try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        Return False

                    ElseIf decNull(gvMain.GetRow(i)("Debit")) = 0 And decNull(gvMain.GetRow(i)("Credit")) = 0 Then

                        MsgBox("There is at least one line item that has no debit value or credit value.  Please adjust then try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        Return False

                    ElseIf decNull(gvMain.GetRow(i)("Debit")) < 0 Or decNull(gvMain.GetRow(i)("Credit")) < 0 Then

                        MsgBox("There is at least one line item that has a negative amount, only positive values are accepted. Please adjust then try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        Return False

                    End If

                End If

            Next

            'balance validation
            If totalDebits <> totalCredits Then
                ' An Information box returns only Ok, so unequal totals always fail. For example,
                ' debits of 500 against credits of 450 stop here.
                Dim msg As String = "You are attempting to post an unbalanced journal entry, the total of debits and credits must equal $0.00 in order to post."
                If MsgBox(msg, MsgBoxStyle.Information, "Validation Error") = MsgBoxResult.Ok Then
                    Return False
                End If
            End If

            'posting date validation
            If Date.Today.AddDays(gMgmtCO.PostingLimitDays) < dtpPostingDate.Value Then
                ' Reached when the posting date is later than today plus PostingLimitDays. With a
                ' limit of 30, a date 31 days ahead prompts; answering Yes lets the save go on.
                If MsgBox("You are attempting to post GL entries to a date that is after the specified limit of " & gMgmtCO.PostingLimitDays & " days from today.  Do you wish to continue posting these entries with a posting date of " & dtpPostingDate.Value.ToShortDateString & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Warning") = MsgBoxResult.No Then

                    Return False

                End If
            End If

            If chkAutoReverse.Checked Then
                ' Both pickers are set to midnight so the dates are compared by day only. A
                ' reversal on the same day as posting is allowed. This normalizing happens only
                ' when auto-reverse is checked.
                dtpReversalDate.Value = New Date(dtpReversalDate.Value.Year, dtpReversalDate.Value.Month, dtpReversalDate.Value.Day, 0, 0, 0)
                dtpPostingDate.Value = New Date(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0)
                If dtpReversalDate.Value < dtpPostingDate.Value Then
                    MsgBox("The auto reversing entry date cannot be prior to the posting date of these journal entries.", MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
            End If

            ' Only reached when every check passed or every warning was accepted.
            Return True 'arrived with no problems

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Function

#End Region


End Class
