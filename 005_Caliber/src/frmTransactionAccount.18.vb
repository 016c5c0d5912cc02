' Handlers on the transaction account ledger form for printing an open-charge report and for
' showing a notes window. The report handler gathers unit and contact address text and the
' selected account name. It then adds a temporary "Hidden" flag to SourceDT for each transaction
' in ARTCollection, runs the report over dgMain, and removes the flag again. The notes handlers
' create one notes window on demand, toggle it with the toolbar button, and hide it rather than
' close it so that the same instance is reused.
Imports System.ComponentModel
Imports System.Reflection
Imports BelteLin.BLL
Imports Telmevia.AP.BLL
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports ReportGenUtility
Imports Reports
Imports SharedObjects

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    Private Sub tsbOpenChargeReport_Click(sender As Object, e As EventArgs) Handles tsbOpenChargeReport.ItemClick
        ' Entry is logged here, and elapsed time is logged in the Finally block, so timing is
        ' recorded whether the handler succeeds or throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)

        Dim Watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim mfOpenChargeReportOptions As New frmOpenChargeReportOptions
            Dim lUserName As String = ""
            Dim lAddress1 As String = ""
            Dim lAddress2 As String = ""
            Dim lUnitNumber As String = ""
            Dim lCityStateZip As String = ""
            Dim CAddress1 As String = ""
            Dim CAddress2 As String = ""
            Dim CUnitNumber As String = ""
            Dim CCityStateZip As String = ""
            Dim lTAcct As String = ""

            If Not mCurUnitAccount.Unit Is Nothing Then
                With mCurUnitAccount.Unit
                    If .Address1 <> "" Then lAddress1 = .Address1
                    If .Address2 <> "" Then lAddress2 = .Address2
                    ' A unit number of "0" counts as no unit number.
                    If .UnitNumber <> "" And .UnitNumber <> "0" Then lUnitNumber = .UnitNumber
                    ' The comma appears only when both city and state are present, and the zip
                    ' always follows two spaces. For example, "Springfield", "IL", "62701" gives
                    ' "Springfield, IL  62701", and an empty city gives "IL  62701".
                    lCityStateZip = .City & IIf(.City <> "" And .State <> "", ", ", "") & .State & "  " & .Zip
                End With
            End If

            If Not mPriContact Is Nothing Then
                Dim c As CommonClasses.Contact = mPriContact
                If c.DisplayName <> "" Then lUserName = c.DisplayName
                CAddress1 = c.Address1
                CAddress2 = c.Address2
                CUnitNumber = c.UnitNumber

                CCityStateZip = c.City & IIf(c.City <> "" And c.State <> "", ", ", "") & c.State & "  " & c.ZipCode
            End If

            ' When the account grid is showing, the account name comes from the selection and
            ' stays empty if nothing is selected. Otherwise the form's single account name is
            ' used.
            If dgTAccts.Visible Then
                ' The first column of the first selected row, if there is one, holds the account.
                If dgTAccts.SelectedRows.Count > 0 Then lTAcct = dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 0)
            Else
                lTAcct = TAcctName
            End If

            ' Layout must be resumed on every normal exit, which is why the early return below
            ' also calls ResumeLayout.
            dgMain.SuspendLayout()

            If Not SourceDT Is Nothing Then

                ' The flag column is added only if it is absent, and it defaults to False so that
                ' rows not touched below stay visible.
                If Not SourceDT.Columns.Contains("Hidden") Then
                    SourceDT.Columns.Add("Hidden", GetType(Boolean))
                    SourceDT.Columns("Hidden").DefaultValue = False
                End If

                'Hide any transactions has been 'fully' paid off. Either via transactions OR reversals...
                For Each a As ARTransaction In ARTCollection
                    Dim lHideRow As Boolean = False
                    Dim lAmount As Decimal
                    ' The remaining balance is worked out from the signed amount. For a charge of
                    ' 100 with 40 applied it is 60 and the row stays visible. With 100 applied it
                    ' is 0 and the row is hidden. For reversal-linked charges, the amount terms
                    ' cancel, leaving only the negated applied amount.
                    If a.Amount > 0 Then
                        If a.Reversed Or a.ReversalID > 0 Then
                            lAmount = a.Amount - a.AppliedAmount + (a.Amount * -1)
                        Else
                            lAmount = a.Amount - a.AppliedAmount
                        End If
                    Else
                        If a.Reversed Or a.ReversalID Then
                            lAmount = a.Amount + a.AppliedAmount + (a.Amount * -1)
                        Else
                            lAmount = a.Amount + a.AppliedAmount
                        End If
                    End If

                    ' In VB, And binds tighter than Or. Any Reversed transaction is therefore
                    ' hidden. A transaction that only has a ReversalID is hidden unless
                    ' ShowReversal or the Show Reversals button is on, in which case the balance
                    ' test decides.
                    If Not (a.Reversed Or a.ReversalID > 0 And Not a.ShowReversal And Not tsbShowReversals.Down) Then
                        If CType(lAmount, Double) = 0 Then lHideRow = True
                    Else
                        lHideRow = True
                    End If

                    ' The source table's rows match the transaction's position in ARTCollection.
                    SourceDT.Rows(ARTCollection.IndexOf(a))("Hidden") = lHideRow
                Next

                Dim result As String = ""
                ' The report is built from global connection settings, the main grid, today's
                ' date, and the address and account text gathered above.
                Dim rpt As New Reports.TransactionHistoryReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, 0, Today(), "Homeowner Open Charge Report", lUnitNumber, lUserName, lAddress1, lAddress2, CAddress1, CAddress2, CUnitNumber, CCityStateZip, lCityStateZip, lTAcct, mClientName, "")
                If Not rpt.RunHTMLReport(result) Then
                    MsgBox(result, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' The temporary column is removed on both the failure and the success paths,
                    ' so SourceDT is left without it.
                    If SourceDT.Columns.Contains("Hidden") Then SourceDT.Columns.Remove("Hidden")
                    dgMain.ResumeLayout()
                    Exit Sub
                End If

                If SourceDT.Columns.Contains("Hidden") Then SourceDT.Columns.Remove("Hidden")

                Dim html As String = rpt.ReportHTML

                ' A registered SRV means the report opens in a modal viewer that is disposed
                ' afterwards. Otherwise the shared viewer routine is used.
                If ReportGenUtility.Functions.SRV Is Nothing Then ReportGenUtility.Functions.ShowReportViewer(rpt, False) Else Dim rptForm As New Reports.frmReportViewer(rpt, False) : rptForm.ShowDialog() : rptForm.Dispose()

            End If
            dgMain.ResumeLayout()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' The fault is logged and then rethrown, so the caller still sees the exception.
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbNotes_Click(sender As Object, e As EventArgs) Handles tsbNotes.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim Watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Ctrl must be the only modifier held. A Ctrl-click with the button down docks an
            ' existing window over the form: 80 pixels below its top, the same width, and 200
            ' high. A Ctrl-click with the button up does nothing.
            If ModifierKeys = Keys.Control AndAlso fNotes IsNot Nothing Then
                If tsbNotes.Down Then
                    fNotes.Location = New Point(Left, Top + 80)
                    fNotes.Size = New Size(Width, 200)
                    fNotes.Show()
                    fNotes.BringToFront()
                    Return
                End If
            ElseIf tsbNotes.Down Then
                ' The window is created only once, placed at the form's bottom-left and given the
                ' form's width.
                If fNotes Is Nothing Then
                    fNotes = New frmNotesHolder(New Point(Left, Bottom), Width)

                    ' The unit and account are loaded into the notes only when the core has
                    ' neither a current unit nor a current unit account.
                    If Globals.gCore.CurrentUnit Is Nothing And Globals.gCore.CurrentUnitAccount Is Nothing And Not fNotes.fNotes Is Nothing Then
                        fNotes.fNotes.LoadUnitAndAccount(mCurUnitAccount, mCurUnitAccount.Unit)
                    End If

                    fNotes.LoadForm()

                    fNotes.Show()

                    ' If the window starts below the working area, it is moved so that its bottom
                    ' lines up with the form's bottom.
                    If fNotes.Location.Y > Screen.GetWorkingArea(Me).Height Then
                        fNotes.Location = New Point(fNotes.Left, Bottom - fNotes.Height)
                    End If
                Else
                    fNotes.Show()
                End If
            Else
                If Not fNotes Is Nothing Then fNotes.Hide()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub fNotes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles fNotes.FormClosing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim Watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Cancelling the close keeps the window alive for reuse. Clearing the button keeps its
            ' state in step with the hidden window.
            e.Cancel = True
            fNotes.Hide()
            tsbNotes.Down = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Only entry and elapsed time are logged here, because the Try body is empty.
    ''' </summary>
    Private Sub fNotes_LocationChanged(sender As Object, e As EventArgs) Handles fNotes.LocationChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim Watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' As with the location handler, only logging happens here.
    ''' </summary>
    Private Sub fNotes_SizeChanged(sender As Object, e As EventArgs) Handles fNotes.SizeChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim Watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            Watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), Watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
End Class
