' Shows a grid of owner accounts for a rental unit and a grid of rental accounts, and lets the
' user jump from a rental account to its unit. The nested Settings class holds one user choice,
' whether prior owners are shown. That choice is applied to the grid's rows and saved each time
' the toggle is clicked. An escrow document is built on a background worker, and its completion
' handler closes the status form and reports any failure. Every handler shares one logging
' pattern: it logs entry, times the body with a stopwatch, logs and rethrows any exception, and
' logs the elapsed time in Finally.
Imports System.Reflection

Partial Public Class frmRentalOwnerAccounts
    Inherits Global.Common_Objects.ToolboxBase

    ''' <summary>
    ''' A Serialization class to save the settings of the Owner Accounts grid.
    ''' 
    ''' </summary>
    <Serializable()>
    Public Class Settings : Inherits CommonClasses.FormSettings

        ''' <summary>
        ''' Starts as True, so a Settings object that was never saved shows prior owners.
        ''' </summary>
        Private mShowPriorOwners As Boolean = True
        Public Sub New()
        End Sub
        Public Property ShowPriorOwners() As Boolean
            Get
                Return mShowPriorOwners
            End Get
            Set(ByVal Value As Boolean)
                mShowPriorOwners = Value
            End Set
        End Property
    End Class 'Settings


    Private Sub bwLoadEscrowDoc_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadEscrowDoc.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Clears the error text before each run so that a message from an earlier document is
            ' not carried over.
            EDError = ""
            pe = New CaliberPrinting.PrintEngine()
            ' The document is built from the template, the field-code values and the current unit
            ' account's ID and closing date. The current user's display name is converted to a
            ' string for the call.
            pe.GenerateEscrowDocument(TemplateID, arFieldCodeValues, Me.CurrentUnitAccount.ID, ClosingDate, CStr(SharedObjects.Globals.gUsr.DisplayFL), EDError)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Rethrowing lets the BackgroundWorker put this exception in e.Error, which the
            ' completion handler then shows to the user.
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub


    Private Sub bwLoadEscrowDoc_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadEscrowDoc.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Closes the status form whether the work succeeded or failed. The null check covers
            ' the case where no status form was opened.
            If fStatus IsNot Nothing Then fStatus.Close()
            If e.Error IsNot Nothing Then
                ' Only unhandled exceptions from DoWork come through e.Error. Text placed in
                ' EDError is not reported here.
                MsgBox("The escrow document failed for the following reason:  " & e.Error.Message, MsgBoxStyle.Exclamation, "Escrow Document Failed")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub


    Private Sub bbiPriorOwners_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPriorOwners.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            For Each row As DataGridViewRow In dgAccounts.AllRows
                ' A row stays visible if the toggle is down or its account is current. For
                ' example, with the toggle up, a row whose account has IsCurrent = False is
                ' hidden. Or does not short-circuit, so every row's Tag must be a UnitAccount even
                ' when the toggle is down.
                row.Visible = bbiPriorOwners.Down Or CType(row.Tag, Common_Objects.UnitAccount).IsCurrent
            Next
            fSettings.ShowPriorOwners = bbiPriorOwners.Down
            ' Saves the choice right away, so the next load of the form restores the same view.
            fSettings.SaveFormSettings(fSettings)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub


    Private Sub frmOwnerAccounts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Settings are loaded before the user can reach the prior-owners toggle, which writes
            ' them back.
            Me.LoadFormSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiViewRentalAccount_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiViewRentalAccount.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Does nothing when no row is selected. The selection handler disables the button in
            ' that case as well.
            If dgRentalAccounts.SelectedRows.Count > 0 Then
                Dim row As System.Windows.Forms.DataGridViewRow = dgRentalAccounts.SelectedRows(0)
                Dim un As Common_Objects.Unit = Nothing

                ' Looks up the unit whose UnitID equals the selected row's Tag among the current
                ' group's units. If none matches, un stays Nothing and is still assigned below.
                For Each u As Common_Objects.Unit In gCore.CurrentGroup.Units
                    If u.UnitID = row.Tag Then
                        un = u
                        Exit For
                    End If
                Next

                gCore.CurrentUnit = un
                ' The data hierarchy is reset only when the chosen unit belongs to a group other
                ' than the current one.
                If gCore.CurrentUnit.GroupID <> gCore.CurrentGroup.ID Then gCore.SetCurrentDataHierarchyObjects(un)
                ' The event carries no arguments, so listeners learn which unit was chosen only
                ' through gCore.CurrentUnit, which is set just above.
                RaiseEvent UnitDoubleClicked()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub dgRentalAccounts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgRentalAccounts.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' A double-click reuses the button's logic. The event arguments built here are not
            ' read by that handler.
            bbiViewRentalAccount_ItemClick(sender, New DevExpress.XtraBars.ItemClickEventArgs(bbiViewRentalAccount, Nothing))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub dgRentalAccounts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgRentalAccounts.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts", New Object() {sender, e}, False)
        Dim RunTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try

            ' Keeps the view button enabled exactly when at least one row is selected, which
            ' matches the guard in the click handler.
            If dgRentalAccounts.SelectedRows.Count <> 0 Then
                bbiViewRentalAccount.Enabled = True
            Else
                bbiViewRentalAccount.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            RunTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), RunTimer.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Both delegate types take no parameters, so any data a handler needs has to come from shared
    ''' state rather than from the call.
    ''' </summary>
    Public Delegate Sub SelectedUnitAccountChangedEventHandler()
    Public Delegate Sub UnitDoubleClickedEventHandler()

End Class
