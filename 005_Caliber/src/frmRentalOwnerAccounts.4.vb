' Toolbar handlers for the owner-accounts grid on the rental group dashboard act on an account
' whose grid row carries a UnitAccount in its Tag. Most of them read the first selected row of
' dgAccounts. Edit, delete and change of owner open dialogs and then refresh through
' LoadUnitAccounts or by removing a row. Letter, email and report gather the account's contacts
' and pass them to other forms or routines. Every handler uses the same timing pattern: it logs
' entry, starts a stopwatch, logs any fault before rethrowing it, and logs the elapsed time in
' Finally, so an early Exit Sub is still timed.
Imports System
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Caliber.Common_Objects
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports QUAVENO.Caliber.UI

Partial Public Class frmRentalOwnerAccounts
    Inherits ToolboxBase

#Region "Events"

#End Region

#Region "Control Event Handlers"

    ''' <summary>
    ''' Edits the first selected account in a modal entry dialog. On OK it reloads the grid and
    ''' makes the same account current again.
    ''' </summary>
    Private Sub bbiEdit_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        ' The measured time includes the time the modal dialog is open, because the stopwatch runs
        ' until Finally.
        Dim timer = Stopwatch.StartNew()

        Try
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim row = dgAccounts.SelectedRows(0)
                ' The ID is read before the dialog and reload so the account can be found again by
                ' value, whatever objects the reload puts in the row tags.
                Dim UnitAccountID As Integer = DirectCast(row.Tag, UnitAccount).ID

                Dim CurUnitAccount As UnitAccount = DirectCast(row.Tag, UnitAccount)
                ' CanEditContacts is passed through to the dialog; the other boolean flags are
                ' fixed for this entry point.
                Dim fUAE As New frmDXUnitAccountEntry(CurUnitAccount, True, CanEditContacts, False, True, False, False)

                If fUAE.ShowDialog = Windows.Forms.DialogResult.OK Then

                    LoadUnitAccounts()

                    Dim i As Integer
                    ' The first row whose account ID matches becomes gCore.CurrentUnitAccount and
                    ' raises SelectedUnitAccountChanged. If no row matches after the reload, the
                    ' current account and listeners are left unchanged.
                    For i = 0 To dgAccounts.AllRows.Count - 1
                        If DirectCast(dgAccounts.AllRows(i).Tag, UnitAccount).ID = UnitAccountID Then
                            gCore.CurrentUnitAccount = DirectCast(dgAccounts.AllRows(i).Tag, UnitAccount)
                            RaiseEvent SelectedUnitAccountChanged()
                            Exit For
                        End If
                    Next
                End If

                If fUAE IsNot Nothing Then
                    ' The dialog is disposed, and then a collection and a wait for finalizers run,
                    ' so its resources are released before the handler returns.
                    fUAE.Dispose()
                    fUAE = Nothing
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                End If
            End If

            ' The double-click flag is cleared whether or not a row was selected. It stays set
            ' only if an exception escapes.
            bDoubleClicking = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            ' Throw without an argument rethrows the same exception after it is logged, so callers
            ' see the original stack.
            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected account after confirmation. An activity check rejects accounts that
    ''' still have related records.
    ''' </summary>
    Private Sub bbiDelete_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            If dgAccounts.SelectedRows.Count > 0 Then

                Dim sSQL As String = ""

                If MsgBox("Are you sure you want to delete this Owner Account?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then

                    Dim uaCurrent As UnitAccount = DirectCast(dgAccounts.SelectedRows(0).Tag, UnitAccount)

                    Dim sError As String = ""
                    ' The account ID is concatenated into the EXEC text for the activity-check
                    ' procedure, whose result is loaded into table "ACT".
                    sSQL = "EXEC [CheckForUnitAccountActivity] " & xNullFunctions.iNull(uaCurrent.ID, 1, True)

                    Dim ds As New DataSet
                    ' If the query fails, the error is shown and the handler exits without
                    ' deleting. Finally still logs the duration.
                    If Not DT.SelectFill(sSQL, "ACT", ds, sError) Then MsgBox(sError, vbExclamation, gBrandName) : Exit Sub

                    For Each uaRow As DataRow In ds.Tables("ACT").Rows
                        ' Any row with a positive ARTS, Violations or Notes count blocks deletion.
                        ' For example, ARTS 0, Violations 2 and Notes 0 stops here. Or evaluates
                        ' all three counts.
                        If iNull(uaRow("ARTS"), 0, True) > 0 Or iNull(uaRow("Violations"), 0, True) > 0 Or iNull(uaRow("Notes"), 0, True) > 0 Then
                            MsgBox("The selected unit account has data associated with it and cannot be deleted.", vbInformation, gBrandName)
                            Exit Sub
                        End If
                    Next

                    ' Delete reports failure through sError, so the grid row is removed only when
                    ' the error text comes back empty.
                    uaCurrent.Delete(sError)
                    If sError <> "" Then MsgBox(sError, vbExclamation, gBrandName) : Exit Sub

                    ' The row is removed locally rather than by reloading the grid.
                    ' gCore.CurrentUnitAccount is not changed here.
                    dgAccounts.RemoveRow(dgAccounts.SelectedRows(0))

                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Starts the change-of-owner wizard for the selected account, or else for the first row
    ''' flagged IsCurrent. If neither exists, nothing happens and no message is shown.
    ''' </summary>
    Private Sub bbiChangeOfOwner_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiChangeOfOwner.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            Dim uaToMove As UnitAccount = Nothing
            If dgAccounts.SelectedRows.Count > 0 Then
                uaToMove = DirectCast(dgAccounts.SelectedRows(0).Tag, UnitAccount)
            Else
                For Each row As DataGridViewRow In dgAccounts.AllRows
                    If DirectCast(row.Tag, UnitAccount).IsCurrent Then
                        uaToMove = DirectCast(row.Tag, UnitAccount)
                        Exit For
                    End If
                Next
            End If

            If uaToMove IsNot Nothing Then
                ' fCOOW is a form-level field, so the wizard instance outlives this call until it
                ' is disposed below. The wizard also receives the current unit.
                fCOOW = New frmChangeOwnerWizard(uaToMove, gCore.CurrentUnit)
                If fCOOW.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The selection is cleared before the reload so no stale row stays highlighted
                    ' against the rebuilt list.
                    dgAccounts.ClearSelection()
                    LoadUnitAccounts()
                End If
                ' The wizard is disposed whether it returned OK or not.
                fCOOW.Dispose()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one letter recipient per contact of CurrentUnitAccount, not of the grid selection,
    ''' and opens the send-letter form with them.
    ''' </summary>
    Private Sub bbiSendLetter_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSendLetter.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try


            Dim Recipients As New List(Of SendLetterRecipient)

            Dim sError As String = ""
            Dim sSQL As String = ""

            If CurrentUnitAccount Is Nothing Then MsgBox("Unit Account not loaded.", vbExclamation, gBrandName) : Exit Sub

            ' Contacts are loaded only when the collection is empty, so an account that already
            ' holds contacts is not queried again.
            If CurrentUnitAccount.Contacts.Count = 0 Then
                CurrentUnitAccount.LoadContacts(sError)
            End If

            For Each Contact As CommonClasses.Contact In CurrentUnitAccount.Contacts
                Dim sMM As String = ""

                ' Fetches the contact's mail matrix setting string. A contact becomes a recipient
                ' only when this lookup succeeds, so a failed lookup drops that contact without a
                ' message.
                sSQL = "SELECT dbo.GetMailMatrixSettingsForID(" & iNull(Contact.ContactID, 1, True) & ", 24)"

                If DT.SelectScalarString(sSQL, sMM, sError) Then

                    Dim lcContact As New LetterContact(Contact)

                    ' Unit-derived fields stay at their defaults when the account has no Unit. The
                    ' same guard repeats below for the lot number and unit address.
                    If CurrentUnitAccount.Unit IsNot Nothing Then
                        lcContact.LotAddress1 = CurrentUnitAccount.Unit.Address1
                        lcContact.LotNumber = CurrentUnitAccount.Unit.LotNumber
                        lcContact.LotUnitNumber = CurrentUnitAccount.Unit.UnitNumber
                    End If

                    Dim slr As New SendLetterRecipient
                    slr.ClientName = gCore.CurrentClient.Name

                    slr.DisplayName = Contact.DisplayName
                    slr.FirstName = Contact.FirstName1
                    slr.LastName = Contact.LastName1
                    slr.InCareOf = Contact.InCareOf
                    If CurrentUnitAccount.Unit IsNot Nothing Then
                        slr.LotNumber = CurrentUnitAccount.Unit.LotNumber
                    End If
                    slr.MailingMatrix = sMM
                    slr.RefID = Contact.ContactID
                    slr.RefType = AlmeVo.Enums.ObjectTypes.Contact
                    ' Fresh address and email containers are created per recipient so no two
                    ' recipients share them.
                    slr.MailingAddress = New Address
                    slr.Emails = New List(Of String)
                    slr.UnitAddress = New CommonClasses.Address
                    slr.AccountNumber = CurrentUnitAccount.AccountNumber
                    If CurrentUnitAccount.Unit IsNot Nothing Then
                        slr.UnitAddress.Address1 = CurrentUnitAccount.Unit.Address1
                        slr.UnitAddress.Address2 = CurrentUnitAccount.Unit.Address2
                        slr.UnitAddress.City = CurrentUnitAccount.Unit.City
                        slr.UnitAddress.State = CurrentUnitAccount.Unit.State
                        slr.UnitAddress.Country = CurrentUnitAccount.Unit.Country
                        slr.UnitAddress.Zip = CurrentUnitAccount.Unit.Zip
                        slr.UnitAddress.UnitNumber = CurrentUnitAccount.Unit.UnitNumber
                    End If
                    slr.MailingAddress.Address1 = Contact.Address1
                    slr.MailingAddress.Address2 = Contact.Address2
                    slr.MailingAddress.City = Contact.City
                    slr.MailingAddress.State = Contact.State
                    slr.MailingAddress.Country = Contact.Country
                    slr.MailingAddress.Zip = Contact.ZipCode
                    slr.MailingAddress.UnitNumber = Contact.UnitNumber

                    'email matrix can also get set in Send Letter w/ other settings.  Just need to grab the matrix and the address for the object.

                    For Each ea In Contact.EmailAddresses
                        If ea.UseInMailMatrix And Not slr.Emails.Contains(ea.Email.ToLower) Then

                            slr.Emails.Add(ea.Email.ToLower)

                            If slr.EmailString = "" Then
                                slr.EmailString = ea.Email.ToLower
                            Else
                                slr.EmailString &= "; " & ea.Email.ToLower
                            End If

                        End If
                    Next

                    Recipients.Add(slr)

                End If
            Next

            ' The form is shown modeless with an empty DataSet. When every contact was skipped or
            ' there were none, the no-contacts message appears instead.
            If Recipients.Count > 0 Then
                Dim ds As New DataSet
                Dim f As New frmSendLetter2(Recipients, CurrentUnitAccount.ClientID, ds)
                f.Show()
            Else
                MsgBox("There are no contacts associated with this unit account record, so no letters can be sent.", vbExclamation, "No Letter Recipients")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Collects every email address of the selected account's contacts, regardless of
    ''' UseInMailMatrix, and opens an email composer. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub bbiEmail_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEmail.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try

            Dim sEmails As String = ""
            Dim aEmails As New ArrayList
            Dim sError As String = ""

            If dgAccounts.SelectedRows.Count > 0 Then
                Dim ua As UnitAccount = DirectCast(dgAccounts.SelectedRows(0).Tag, UnitAccount)

                If ua.Contacts.Count = 0 Then ua.LoadContacts(sError)

                For Each Contact As CommonClasses.Contact In ua.Contacts
                    For Each oEmailAddress In Contact.EmailAddresses
                        If Not aEmails.Contains(oEmailAddress.Email) Then aEmails.Add(oEmailAddress.Email)
                    Next
                Next

                For i = 0 To aEmails.Count - 1
                    If sEmails = "" Then
                        sEmails = aEmails(i)
                    Else
                        sEmails &= "; " & aEmails(i)
                    End If
                Next

                Dim cUser As New UserLibrary.User
                If sEmails <> "" Then
                    Dim cpConnection As New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
                    ' The built-in email form is used only when the beta check passes and the user
                    ' is not set to the default client. Otherwise a mailto link goes to the system
                    ' client. And evaluates both calls.
                    If EmailLibrary.Email.IsEmailBeta(cpConnection) And Not cUser.UseDefaultEmailClient(cpConnection, gUsr.RefID, sError) Then
                        Dim fEmail As New EmailFormsLibrary.Forms.frmMain(sEmails, Nothing, cpConnection, Nothing, False, Nothing, "", "", False, -1, 0, Nothing)
                        fEmail.Show()
                    Else
                        Try
                            ' A launch failure is shown as a message and not rethrown, so the
                            ' outer fault logging does not see it.
                            System.Diagnostics.Process.Start("mailto:" & sEmails)
                        Catch ex As Exception
                            MsgBox("Email client failed to start.", MsgBoxStyle.Information, gBrandName)
                        End Try
                    End If
                Else
                    MsgBox("There are no email recipients associated with this unit account.", MsgBoxStyle.Exclamation, "No Email Recipients")
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the owner contact report for the selected account through RunOwnerContactReport. Unlike
    ''' the email handler, it tells the user when no account is selected.
    ''' </summary>
    Private Sub bbiOwnerContactReport_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOwnerContactReport.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Rental Group Dashboard.Owner Accounts",
      New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try


            If dgAccounts.SelectedRows.Count > 0 Then
                Dim ua = DirectCast(dgAccounts.SelectedRows(0).Tag, UnitAccount)
                RunOwnerContactReport(ua)
            Else
                MsgBox("You must first select an owner account. Please try again.", vbExclamation, "Selection Error")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(),
        ex)

            Throw
        Finally
            timer.Stop()

            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(),
        timer.ElapsedMilliseconds,
        "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

#End Region


End Class
