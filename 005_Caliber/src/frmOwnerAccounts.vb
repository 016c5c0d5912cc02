' Lists the unit accounts of the global current unit in the grid dgAccounts, each row carrying its
' UnitAccount object in Tag, and lets the user add, view, edit, delete, email, send letters, run a
' contact report, start a change-owner wizard and produce escrow documents for the selected
' account. SelectUnit must run before the grid has content: it sets the owner/tenant flags,
' reloads rows through LoadUnitAccounts while bLoading is True, relabels the toolbar, applies
' permissions and then reselects a row. That reselection lets dgAccounts_SelectionChanged copy the
' chosen account into gCore.CurrentUnitAccount and raise SelectedUnitAccountChanged. Non-current
' accounts are cached in mARPriorOwners so a persisted toggle can show or hide them without
' querying again. Escrow generation runs a PrintEngine on a BackgroundWorker behind a modal status
' form, and the handler then prints, emails, archives and logs the result.
Imports CaliberData
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports BelteLin
Imports CommonClasses
Imports System.ComponentModel
Imports System.IO
Imports CaliberPrinting
Imports System.Data.OleDb
Imports System.Text
Imports CommonObjects
Imports Reports
Imports ReportGenUtility

''' <summary>
''' Actions read dgAccounts.SelectedRows(0).Tag and cast it to UnitAccount, and several loops cast
''' the Tag of every row, so each row added to the grid must carry a UnitAccount in its Tag.
''' </summary>
Public Class frmOwnerAccounts
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Set only by LoadPermissions. While True, dgAccounts_SelectionChanged keeps Edit, Delete and
    ''' the wizard disabled even with a row selected. It starts False, so before SelectUnit runs
    ''' those buttons follow the selection alone.
    ''' </summary>
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' Reassigned each time the change-owner wizard opens, whether from the toolbar or from an
    ''' alert, and the reference is kept after the dialog closes.
    ''' </summary>
    Public WithEvents fCOOW As frmChangeOwnerWizard

    ''' <summary>
    ''' Raised from dgAccounts_SelectionChanged when the selected row's account differs from
    ''' gCore.CurrentUnitAccount, and from Add and Edit once the reload finds the saved account by
    ''' ID.
    ''' </summary>
    Public Event SelectedUnitAccountChanged()

    ''' <summary>
    ''' Reads the grid selection, not gCore.CurrentUnitAccount, and the two can differ, for example
    ''' while bLoading is True. Returns Nothing when no row is selected, so the letter, escrow and
    ''' ledger code that dereferences it needs a selected row.
    ''' </summary>
    Public ReadOnly Property CurrentUnitAccount As UnitAccount
        Get
            If dgAccounts.SelectedRows.Count > 0 Then
                Return dgAccounts.SelectedRows(0).Tag
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only restores the saved prior-owner toggle. The grid stays empty until SelectUnit is called.
    ''' </summary>
    Private Sub frmOwnerAccounts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' populate controls from form settings saved to user's folder
            Call LoadFormSettings()

        Catch ex As Exception
            ' The fault is logged with the method's identity and then rethrown, so the caller
            ' still sees the exception. The Finally block logs the elapsed milliseconds whether or
            ' not the body failed. The same pattern wraps each handler and helper below.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Routes a double-click to Edit when that button is enabled, and otherwise to View.
    ''' PerformClick runs the matching ItemClick handler, so permission and selection rules are
    ''' enforced by the button state alone.
    ''' </summary>
    Private Sub dgAccounts_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgAccounts.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Set before the click is forwarded. The View and Edit handlers clear it when they
            ' finish.
            bDoubleClicking = True
            If dgAccounts.SelectedRows.Count > 0 Then
                If bbiEDit.Enabled Then
                    bbiEDit.PerformClick()
                ElseIf bbiView.Enabled Then
                    bbiView.PerformClick()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Draws a placeholder text whenever the grid has no rows. Because this runs on every repaint,
    ''' the Refresh call in dgAccounts_SelectionChanged also makes the text appear or disappear as
    ''' rows come and go.
    ''' </summary>
    Private Sub dgAccounts_Paint(sender As Object, e As PaintEventArgs) Handles dgAccounts.Paint
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Drawing errors are swallowed by the inner Try, so a paint problem never surfaces.
            ' Only a failure in the logging wrapper itself reaches the outer Catch.
            Try
                If dgAccounts.AllRows.Count = 0 Then
                    ' The text is drawn at offset (4, 24) in 10.75-point Tahoma with a blue brush.
                    e.Graphics.DrawString("No Accounts Present", New Font("Tahoma", 10.75, FontStyle.Regular), New SolidBrush(Color.Blue), 4, 24)
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub dgAccounts_SelectionChanged(sender As Object, e As EventArgs) Handles dgAccounts.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Refresh forces a repaint, so the empty-grid message in dgAccounts_Paint stays in
            ' step with the row set.
            dgAccounts.Refresh()

            ' View needs only a selection, while Edit and Delete also need bReadOnly to be False.
            ' Example: with one row selected and bReadOnly True, View is enabled and Edit and
            ' Delete are disabled.
            bbiView.Enabled = (dgAccounts.SelectedRows.Count > 0)
            bbiEDit.Enabled = (dgAccounts.SelectedRows.Count > 0) And (Not bReadOnly)
            bbiDelete.Enabled = (dgAccounts.SelectedRows.Count > 0) And (Not bReadOnly)

            ' While SelectUnit loads, and while LoadUnitAccounts creates each row, the global
            ' account is cleared and no event is raised, so the temporary selections made during
            ' row creation are ignored. On this path the wizard button keeps whatever state it
            ' had.
            If bLoading Then
                gCore.CurrentUnitAccount = Nothing
                Exit Sub
            End If

            If dgAccounts.SelectedRows.Count > 0 Then
                ' The comparison is by reference. Reselecting the same row object does nothing,
                ' but after LoadUnitAccounts rebuilds the rows every Tag is a new UnitAccount, so
                ' the event fires again even for the same account ID.
                If Not gCore.CurrentUnitAccount Is dgAccounts.SelectedRows(0).Tag Then
                    gCore.CurrentUnitAccount = dgAccounts.SelectedRows(0).Tag
                    RaiseEvent SelectedUnitAccountChanged()
                End If
            Else : gCore.CurrentUnitAccount = Nothing
            End If

            ' The inner Try swallows any failure while reading IsCurrent. The wizard button was
            ' already set to disabled, so it stays disabled instead of the whole handler aborting.
            Try
                ' The wizard is enabled only while the global current account is a current one
                ' and the user is not read-only.
                bbiNewOwnerWiz.Enabled = False
                If Not gCore.CurrentUnitAccount Is Nothing Then
                    If gCore.CurrentUnitAccount.IsCurrent And Not bReadOnly Then bbiNewOwnerWiz.Enabled = True
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry form to add an account, passing the current account's number. After an OK it
    ''' reloads the grid and makes the new account the global current one.
    ''' </summary>
    Private Sub bbiAdd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The form receives the rental-owner and renter flags that SelectUnit stored.
            Dim fUA As New frmDXUnitAccountEntry(False, bIsRentalOwnerAccount, bIsRenterAccount)

            ' Walks the visible rows and stops at the first current account. Prior owners are
            ' included only while they are shown. If no visible account is current,
            ' PrevAccountNumber is never set.
            For Each r As DataGridViewRow In dgAccounts.AllRows
                Dim ua As UnitAccount = r.Tag
                If ua.IsCurrent Then
                    fUA.PrevAccountNumber = ua.AccountNumber
                    Exit For
                End If
            Next

            ' Only an OK result reloads the grid. Cancelling leaves both the grid and the global
            ' account as they were.
            If fUA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The new ID is read before LoadUnitAccounts runs. The reload replaces every row
                ' object, so the new account can only be found again by ID.
                Dim uaID As Integer = fUA.UnitAccountID
                Call LoadUnitAccounts()
                ' If the new account is not current and prior owners are hidden, no row matches,
                ' and SelectedUnitAccountChanged is not raised.
                For i As Integer = 0 To dgAccounts.AllRows.Count - 1
                    If CType(dgAccounts.AllRows(i).Tag, UnitAccount).ID = uaID Then
                        gCore.CurrentUnitAccount = dgAccounts.AllRows(i).Tag
                        RaiseEvent SelectedUnitAccountChanged()
                        Exit For
                    End If
                Next
            End If

            ' The form is disposed whatever the dialog result, as long as no exception was thrown
            ' earlier.
            If fUA IsNot Nothing Then
                fUA.Dispose()
                fUA = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same form as Edit but passes False where Edit passes True. The dialog result is
    ''' ignored, so the grid is never reloaded here.
    ''' </summary>
    Private Sub bbiView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiView.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim uad As UnitAccount = dgAccounts.SelectedRows(0).Tag
                ' CanEditContacts is evaluated each time the form opens, so the user's current
                ' roles decide the contact-editing argument.
                Dim fUA As New frmDXUnitAccountEntry(uad, False, CanEditContacts, False, bIsRentalOwnerAccount, bIsRenterAccount, False)
                fUA.ShowDialog()

                If fUA IsNot Nothing Then
                    fUA.Dispose()
                    fUA = Nothing
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                End If
            End If

            ' Cleared even when no row was selected. This ends the double-click routing started in
            ' dgAccounts_CellDoubleClick.
            bDoubleClicking = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiEDit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEDit.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgAccounts.SelectedRows.Count > 0 Then
                ' The ID is captured before the dialog opens. A successful save reloads the grid,
                ' which discards this row and its UnitAccount.
                Dim UAID As Integer
                Dim r As DataGridViewRow = dgAccounts.SelectedRows(0)
                UAID = CType(r.Tag, UnitAccount).ID
                Dim uad As UnitAccount = r.Tag
                Dim fUA As New frmDXUnitAccountEntry(uad, True, CanEditContacts, False, bIsRentalOwnerAccount, bIsRenterAccount, False)
                ' On OK the edited account is found again by ID and assigned to
                ' gCore.CurrentUnitAccount. The event is raised even if that account was already
                ' the current one. Example: editing the account with ID 57 reloads the rows, and
                ' the loop stops at the row whose tag has ID 57.
                If fUA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Call LoadUnitAccounts()
                    For i As Integer = 0 To dgAccounts.AllRows.Count - 1
                        If CType(dgAccounts.AllRows(i).Tag, UnitAccount).ID = UAID Then
                            gCore.CurrentUnitAccount = dgAccounts.AllRows(i).Tag
                            RaiseEvent SelectedUnitAccountChanged()
                            Exit For
                        End If
                    Next
                End If

                If fUA IsNot Nothing Then
                    fUA.Dispose()
                    fUA = Nothing
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                End If
            End If

            bDoubleClicking = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim csql As String = ""

            If dgAccounts.SelectedRows.Count > 0 Then
                ' Any answer other than Yes leaves the handler with nothing changed.
                Select Case MsgBox("Are you sure you want to delete this Owner Account?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
                    Case MsgBoxResult.Yes
                        Dim ua As UnitAccount = dgAccounts.SelectedRows(0).Tag

                        Dim msg As String = ""

                        ' Before deleting, the CheckForUnitAccountActivity procedure is asked for
                        ' counts of related data. If that query fails, its message is shown and
                        ' the account is kept.
                        csql = "EXEC [CheckForUnitAccountActivity] " & iNull(ua.ID, 1, True)
                        Dim dsAct As New DataSet
                        Dim blnGood As Boolean = Globals.DT.SelectFill(csql, "ACT", dsAct, msg)
                        If Not blnGood Then
                            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        ' Any returned row with a positive ARTS, Violations or Notes count blocks
                        ' the deletion. Example: ARTS 0, Violations 2 and Notes 0 shows the
                        ' cannot-be-deleted message. An empty result lets the deletion go ahead.
                        For Each dr As DataRow In dsAct.Tables("ACT").Rows
                            If iNull(dr("ARTS"), 0, True) > 0 Or iNull(dr("Violations"), 0, True) > 0 Or iNull(dr("Notes"), 0, True) > 0 Then
                                MsgBox("The selected unit account has data associated with it and cannot be deleted.", MsgBoxStyle.Information, gBrandName)
                                Exit Sub
                            End If
                        Next

                        ' The record is deleted through UnitAccount.Delete first. The grid row is
                        ' removed only if that succeeds, so the grid never drops a row whose
                        ' account still exists. The global current account is not reassigned in
                        ' this handler.
                        If Not ua.Delete(msg) Then
                            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        dgAccounts.RemoveRow(dgAccounts.SelectedRows(0))

                    Case Else
                        Exit Sub
                End Select
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiNewOwnerWiz_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNewOwnerWiz.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ua As UnitAccount = Nothing
            ' Uses the selected account. With no selection it uses the first current account among
            ' the grid rows. If neither exists, the wizard does not open.
            If dgAccounts.SelectedRows.Count > 0 Then
                ua = dgAccounts.SelectedRows(0).Tag
            Else
                For Each r As DataGridViewRow In dgAccounts.AllRows
                    If CType(r.Tag, UnitAccount).IsCurrent Then
                        ua = r.Tag
                        Exit For
                    End If
                Next
            End If

            If Not ua Is Nothing Then
                ' The wizard receives the chosen account and the global current unit.
                fCOOW = New frmChangeOwnerWizard(ua, gCore.CurrentUnit)
                ' On OK the selection is cleared before the reload. LoadUnitAccounts then finds no
                ' previously selected ID and selects the first row.
                If fCOOW.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    dgAccounts.ClearSelection()
                    Call LoadUnitAccounts()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one SendLetterRecipient for each contact of the selected account whose mail-matrix
    ''' lookup succeeds. It then opens the letter form modelessly and returns.
    ''' </summary>
    Private Sub bbiSendLetter_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSendLetter.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lstRecipients As New List(Of Common_Objects.SendLetterRecipient)

            Dim msg As String = ""

            ' Contacts are loaded on demand. CurrentUnitAccount is dereferenced here, so a row
            ' must be selected.
            If CurrentUnitAccount.Contacts.Count = 0 Then
                CurrentUnitAccount.LoadContacts(msg)
            End If

            Dim sSql As String = ""

            Dim dsBal As New DataSet
            Dim uaID As Integer = CurrentUnitAccount.ID

            ' Stays 0 when the account ID is not positive or when the balance query returns no
            ' rows.
            Dim CurrentBalance As Decimal = 0

            ' For an account with an ID of 0 or less, both stored-procedure calls are skipped.
            ' dsBal is then an empty DataSet, so no recipient gets owner or occupant flags.
            If uaID > 0 Then
                Dim arParams As New ArrayList
                ' The ID is sent as an OleDb input parameter. On failure, sSql holds the error
                ' text that is shown to the user.
                arParams.Add(BuildParam(OleDbType.Integer, uaID, "@UnitAccountID", ParameterDirection.Input, 0))
                If Not Globals.DT.ExecuteSPFill("[GetUnitAccountBalance]", arParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)), "bal", dsBal, sSql) Then
                    MsgBox(sSql, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                Else
                    ' Only the Balance value of the first returned row is used.
                    For Each dr As DataRow In dsBal?.Tables("bal")?.Rows
                        CurrentBalance = decNull(dr("Balance"), 0, True, Nothing)
                        Exit For
                    Next

                    'get status contacts
                    dsBal = New DataSet
                    ' dsBal is reused and now holds only the ooStatus table, whose rows are
                    ' matched to contacts by ContactID below.
                    Dim arguaID As New ArrayList
                    arguaID.Add(BuildParam(OleDbType.Integer, uaID, "@UnitAccountID", ParameterDirection.Input, 0))
                    If Not Globals.DT.ExecuteSPFill("[GetLinkContactToUnitAccountForOwnerOccupantStatus]", arguaID.ToArray(GetType(System.Data.OleDb.OleDbParameter)), "ooStatus", dsBal, sSql) Then
                        MsgBox(sSql, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                End If
            End If

            For Each c As Contact In CurrentUnitAccount.Contacts
                Dim dispname As String = ""

                ' Each contact's mail-matrix setting is fetched as a string, with the fixed second
                ' argument 24. A contact whose query fails is left out of the recipient list
                ' entirely, with no message.
                Dim sSQLMatrix As String = "SELECT dbo.GetMailMatrixSettingsForID(" & iNull(c.ContactID, 1, True) & ", 24)"
                If Globals.DT.SelectScalarString(sSQLMatrix, dispname, msg) Then
                    'begin evaluation
                    Dim r As New Common_Objects.SendLetterRecipient()
                    ' Balance, client, account number and unit data are the same for every
                    ' recipient. Only the contact fields differ.
                    r.CurrentBalance = CurrentBalance
                    r.ClientName = gCore.CurrentClient.Name
                    r.DisplayName = c.DisplayName
                    r.FirstName = c.FirstName1
                    r.LastName = c.LastName1
                    r.InCareOf = c.InCareOf
                    r.LotNumber = CurrentUnitAccount.Unit.LotNumber
                    r.MailingMatrix = dispname
                    r.RefID = c.ContactID
                    r.RefType = Enums.ObjectTypes.Contact
                    r.MailingAddress = New Address
                    r.Emails = New List(Of String)
                    r.UnitAddress = New Address
                    r.AccountNumber = CurrentUnitAccount.AccountNumber

                    ' Flags come from the ooStatus rows whose ContactID matches the contact.
                    ' Without a match, IsOwner, IsOccupant and IsThirdParty keep their defaults.
                    ' If several rows match, the last one read wins.
                    If Not dsBal Is Nothing AndAlso Not dsBal.Tables("ooStatus") Is Nothing AndAlso dsBal.Tables("ooStatus").Rows.Count > 0 Then
                        For Each dr As DataRow In dsBal.Tables("ooStatus").Rows
                            If iNull(dr("ContactID"), 0, True) = c.ContactID Then
                                r.IsOwner = bNull(dr("IsOwner"), 0, True)
                                r.IsOccupant = bNull(dr("IsOccupant"), 0, True)
                                r.IsThirdParty = bNull(dr("Is3rdParty"), 0, True)
                            End If
                        Next
                    End If

                    ' The unit address comes from the account's unit, while the mailing address
                    ' below comes from the contact.
                    r.UnitAddress.Address1 = CurrentUnitAccount.Unit.Address1
                    r.UnitAddress.Address2 = CurrentUnitAccount.Unit.Address2
                    r.UnitAddress.City = CurrentUnitAccount.Unit.City
                    r.UnitAddress.State = CurrentUnitAccount.Unit.State
                    r.UnitAddress.Country = CurrentUnitAccount.Unit.Country
                    r.UnitAddress.Zip = CurrentUnitAccount.Unit.Zip
                    r.UnitAddress.UnitNumber = CurrentUnitAccount.Unit.UnitNumber

                    r.MailingAddress.Address1 = c.Address1
                    r.MailingAddress.Address2 = c.Address2
                    r.MailingAddress.City = c.City
                    r.MailingAddress.State = c.State
                    r.MailingAddress.Country = c.Country
                    r.MailingAddress.Zip = c.ZipCode
                    r.MailingAddress.UnitNumber = c.UnitNumber

                    r.ClientID = gCore.CurrentClient.ClientID

                    ' Collects the addresses flagged UseInMailMatrix, in lower case and without
                    ' duplicates, and joins them with '; '. Example: two flagged addresses that
                    ' differ only in case give one entry, and a third distinct flagged address is
                    ' appended after '; '.
                    Dim sb As New StringBuilder
                    For Each em As CommonClasses.EmailAddress In c.EmailAddresses
                        If em.UseInMailMatrix And Not r.Emails.Contains(em.Email.ToLower) Then
                            r.Emails.Add(em.Email.ToLower)
                            If String.IsNullOrWhiteSpace(sb.ToString()) Then
                                sb.Append(em.Email.ToLower)
                            Else
                                sb.Append("; " & em.Email.ToLower)
                            End If
                        End If
                    Next

                    r.EmailString = sb.ToString()
                    lstRecipients.Add(r)
                End If
            Next

            ' No recipients means the account has no contacts, or every mail-matrix lookup failed,
            ' and the user is told that no letters can be sent.
            If lstRecipients.Count > 0 Then
                ''''EMAIL SENT DATA
                Dim dsSent As New DataSet
                ' A fresh DataSet is passed to the letter form. Because Show is modeless, this
                ' handler returns at once.
                Dim fSL As New frmSendLetter2(lstRecipients, CurrentUnitAccount.ClientID, dsSent)
                fSL.Show()
            Else
                MsgBox("There are no contacts associated with this unit account record, so no letters can be sent.", MsgBoxStyle.Exclamation, "No Letter Recipients")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEmail.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sEmailAddresses As String = ""
            Dim arEmailAddresses As New List(Of String)
            Dim msg As String = ""
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim ua As UnitAccount = dgAccounts.SelectedRows(0).Tag
                Dim tContactID As Integer
                Dim tName As String = ""
                Dim tManager As String = ""
                Dim tManagerEmail As String = ""
                Dim tUser As String = ""
                Dim tClientName As String = ""

                ' Contacts are loaded on demand, the same way as in the letter path.
                If ua.Contacts.Count = 0 Then
                    ua.LoadContacts(msg)
                End If

                ' Addresses come from the primary contact when there is one. Otherwise they come
                ' from the first contact only, because that loop exits after one pass. Unlike the
                ' letter path, there is no UseInMailMatrix filter and no lower-casing, so
                ' addresses that differ only in case are both kept.
                If Not ua.PrimaryContact Is Nothing Then
                    For Each em As CommonClasses.EmailAddress In ua.PrimaryContact.EmailAddresses
                        If Not arEmailAddresses.Contains(em.Email) Then
                            arEmailAddresses.Add(em.Email)
                        End If
                    Next
                    tContactID = ua.PrimaryContact.ContactID
                Else
                    For Each c As Contact In ua.Contacts
                        For Each em As CommonClasses.EmailAddress In c.EmailAddresses
                            If Not arEmailAddresses.Contains(em.Email) Then
                                arEmailAddresses.Add(em.Email)
                            End If
                        Next
                        ' tContactID stays 0 when there is neither a primary contact nor any other
                        ' contact.
                        tContactID = c.ContactID
                        Exit For
                    Next
                End If

                ' With more than one address the user picks recipients, and cancelling ends the
                ' handler. A single address is used as it is.
                If arEmailAddresses.Count > 1 Then
                    Dim fEARC As New frmSelectEmailsFromCheckList(arEmailAddresses)
                    If fEARC.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                    arEmailAddresses = fEARC.SelectedRecipients
                End If

                ' Joins the chosen addresses with '; '. Example: three selected addresses give
                ' 'first; second; third'.
                For i As Integer = 0 To arEmailAddresses.Count - 1
                    If sEmailAddresses = "" Then
                        sEmailAddresses = arEmailAddresses(i)
                    Else : sEmailAddresses &= "; " & arEmailAddresses(i)
                    End If
                Next

                ' The t-variables passed here supply the values for the field codes built below.
                Call GetEmailParameters(ObjectTypes.Contact, tContactID, ua.ClientID, ua.GroupID, tUser, tName, tManager, tManagerEmail, tClientName)

                ' An empty string, including the case where the user deselected every address,
                ' produces the no-recipients message.
                If sEmailAddresses <> "" Then
                    '############BETA EMAIL###############
                    Dim cParams = New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                    Dim u As New UserLibrary.User
                    Dim arEmailAlerts As New List(Of EmailLibrary.Classes.EmailAlertHelper)
                    Dim ea As New EmailLibrary.Classes.EmailAlertHelper
                    Dim arFieldCodeList As New List(Of EmailLibrary.Classes.FieldCodeHelper)
                    ' Field codes pair placeholders with values. The work-order and violation
                    ' codes are given empty values.
                    arFieldCodeList.AddRange({New EmailLibrary.Classes.FieldCodeHelper("[Name]", tName),
                                           New EmailLibrary.Classes.FieldCodeHelper("[Manager]", tManager),
                                           New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", tManagerEmail),
                                           New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", tClientName),
                                           New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                                           New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                                           New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")})
                    ' The in-application email form is used only when the beta check passes and
                    ' the user does not prefer the default mail client. Otherwise a mailto: link
                    ' hands the addresses to the system's default mail program.
                    If EmailLibrary.Email.IsEmailBeta(cParams) And Not u.UseDefaultEmailClient(cParams, SharedObjects.Globals.gUsr.RefID, msg) Then
                        Dim fMainEmail As EmailFormsLibrary.Forms.frmMain = New EmailFormsLibrary.Forms.frmMain(sEmailAddresses, EmailLibrary.Email.EmailProviders.Default, cParams, EmailLibrary.Email.EmailSettingTypes.EmailSettings, False, Nothing, "", "", False, ObjectTypes.UnitAccount, ua.ID, arFieldCodeList)
                        fMainEmail.Show()
                    Else
                        System.Diagnostics.Process.Start("mailto:" & sEmailAddresses)
                    End If
                Else
                    MsgBox("There are no email recipients associated with this unit account.", MsgBoxStyle.Exclamation, "No Email Recipients")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub bbiOwnerContactReport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOwnerContactReport.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without a selected row the user is asked to select an account first.
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim ua As UnitAccount = dgAccounts.SelectedRows(0).Tag
                RunOwnerContactReport(ua)
            Else
                MsgBox("You must first select an owner account. Please try again.", MsgBoxStyle.Exclamation, "Selection Error")
                Exit Sub
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' These fields are shared between the escrow handler and its background worker. The handler
    ''' sets TemplateID, arFieldCodeValues and ClosingDate before starting the worker. DoWork writes
    ''' EDError and pe, which the handler reads after the status dialog closes.
    ''' </summary>
    Dim TemplateID As Integer = 0
    ''' <summary>
    ''' Defaults to today's date and is replaced only when the custom field-code form is shown.
    ''' </summary>
    Dim ClosingDate As Date = Today
    Dim arFieldCodeValues As ArrayList
    Dim EDError As String

    ''' <summary>
    ''' Escrow document flow: pick a template, collect custom field values and delivery options, and
    ''' optionally build a ledger PDF. The document is then generated on a worker while a modal
    ''' status form blocks. Finally it is viewed or edited, printed, emailed, archived, attached and
    ''' logged, as chosen.
    ''' </summary>
    Private Sub tsbStatusLetter_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEscrowDoc.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim msg As String = ""
            Dim cnt As Integer = 0

            Dim sSQL As String = ""
            Dim TemplateName As String = ""

            ' Loads the escrow-document templates. None aborts with setup guidance, exactly one is
            ' used without asking, and several open a chooser.
            sSQL = "EXEC LoadTemplates " & iNull(Template.TemplateTypes.EscrowDocuments, 1, True)
            If Not Globals.DT.SelectFill(sSQL, "T", ds, msg) Then
                MsgBox(msg, MsgBoxStyle.Exclamation, "Template Loading Error")
                Exit Sub
            Else
                cnt = ds.Tables("T").Rows.Count
                If cnt <= 0 Then
                    MsgBox("You must first set up an Escrow Documents template before you can use this feature.  See 'Management' menu, 'Templates' option for details.", MsgBoxStyle.Exclamation, "No Escrow Documents Templates")
                    Exit Sub
                Else
                    If cnt = 1 Then
                        ' TemplateID is a class field so that the worker thread can read it.
                        TemplateID = ds.Tables("T").Rows(0)("TemplateID")
                        TemplateName = ds.Tables("T").Rows(0)("Name")
                    Else
                        Dim fT As New frmSelectTemplate
                        fT.LoadTemplates(0, Template.TemplateTypes.EscrowDocuments)
                        If fT.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                        TemplateID = CType(fT.cboTemplates.SelectedItem, Template).TemplateID
                        TemplateName = CType(fT.cboTemplates.SelectedItem, Template).Name
                    End If
                End If
            End If

            If TemplateID <> 0 Then
                'load form to get field code values
                ds = New DataSet
                ' The field-code list is rebuilt on every run. If the query fails, the form is
                ' skipped, the list stays empty and ClosingDate keeps its earlier value.
                arFieldCodeValues = New ArrayList
                ' Selects each non-deleted custom field code linked to the chosen template once.
                sSQL = "SELECT DISTINCT c.* FROM CustomFieldCodes c INNER JOIN LinkCustomFieldCodeToTemplate l ON c.FieldCodeID = l.CFCID WHERE c.IsDeleted = 0 AND l.TemplateID = " & iNull(TemplateID, 1, True)
                If Globals.DT.SelectFill(sSQL, "CFC", ds, msg) Then
                    Dim fCFC As New frmCustomFieldCodeUserEntry(ds.Tables("CFC"), CurrentUnitAccount.ID)
                    If fCFC.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                    Dim cfc As CustomFieldCode
                    ' Each grid row's Tag is a CustomFieldCode. Its CurrentValue is set from the
                    ' value column before it is queued for the worker.
                    For Each r As DataGridViewRow In fCFC.dgMain.Rows
                        cfc = r.Tag
                        cfc.CurrentValue = r.Cells(fCFC.colValue.Index).Value
                        arFieldCodeValues.Add(cfc)
                    Next
                    ' The picker value becomes a short-date string and is converted back to a
                    ' Date, which drops any time part.
                    ClosingDate = fCFC.dpClosingDate.Value.ToShortDateString
                End If

                ' Cancelling the delivery options ends the run before anything is generated.
                Dim fDOpt As New frmEDDeliveryOptions
                If fDOpt.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

                Dim blnPrint As Boolean = fDOpt.chkPrint.Checked
                Dim blnEmail As Boolean = fDOpt.chkEmail.Checked
                Dim strTo As String = fDOpt.txtRecipients.Text
                Dim blnAttach As Boolean = fDOpt.chkAttach.Checked
                Dim blLedger As Boolean = fDOpt.chkLedger.Checked
                Dim blnViewEdit As Boolean = fDOpt.chkViewEdit.Checked

                Dim lstOtherAttachments As New List(Of String)
                Dim prnt As PrintDialog = Nothing
                Dim PrinterName As String = ""
                For Each i As String In fDOpt.lstOtherAttachments.Items
                    lstOtherAttachments.Add(i)
                Next

                ' The printer is chosen before generation, so cancelling here also aborts early.
                If blnPrint Then
                    prnt = New PrintDialog
                    If prnt.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                End If

                ' PrinterName receives the ledger PDF path returned by GenerateLedgerFile. An
                ' empty result means the ledger failed, and nothing is attached.
                If blLedger Then
                    ' The look-back spinner gives the number of months of ledger history.
                    PrinterName = GenerateLedgerFile(fDOpt.nudLookback.Value)

                    If PrinterName <> "" Then
                        lstOtherAttachments.Add(PrinterName)
                    End If
                End If


                ' A new worker is created for each run, and DoWork fills pe while ShowDialog
                ' blocks this thread. RunWorkerCompleted closes fStatus, which releases
                ' ShowDialog, so the worker must start before the dialog opens or the dialog would
                ' never close.
                bwLoadEscrowDoc = New BackgroundWorker
                bwLoadEscrowDoc.RunWorkerAsync()

                fStatus = New frmStatus("Generating " & TemplateName & ".", True, False, False)
                fStatus.ShowDialog()

                ' pe is read only after the status dialog returns. When it holds no documents,
                ' EDError from DoWork is shown if it has text.
                If pe.Documents.Count > 0 Then
                    ' Only the first generated document is used. Its RTF path drives viewing,
                    ' printing, PDF conversion and archiving.
                    Dim strPath As String = pe.Documents(0).FilePathRTF

                    Dim tPDocID As Integer
                    Dim tPDocPath As String
                    Dim tPDocName As String

                    ' Splits the path at the last backslash. Example: a path ending in
                    ' \Docs\Letter.rtf gives a directory part up to and including \Docs\ and the
                    ' name Letter.rtf.
                    tPDocPath = strPath.Substring(0, strPath.LastIndexOf("\") + 1)
                    tPDocName = strPath.Substring(strPath.LastIndexOf("\") + 1)

                    ' Starts at 0 and is passed to SaveDocToArchive1. Whatever value it holds
                    ' afterwards is written as PDocID in the transaction log.
                    tPDocID = 0

                    ' Declining the view/edit step cancels everything after it, so nothing is
                    ' printed, emailed, archived or logged.
                    If blnViewEdit Then
                        If Not ViewEditDocument(strPath, msg) Then
                            MsgBox("Document cancelled by user.", MsgBoxStyle.Exclamation, "Document Cancelled")
                            Exit Sub
                        End If
                    End If

                    Dim prFiletoPrint As String = ""

                    ' Prints the RTF to the printer chosen in the print dialog.
                    If blnPrint Then
                        prFiletoPrint = prnt.PrinterSettings.PrinterName
                        PrintRTFDocument(strPath, prFiletoPrint, prnt.PrinterSettings.PrinterName, msg)
                    End If

                    ' The RTF is saved as a PDF at the lower-cased path with '.rtf' replaced by
                    ' '.pdf'. That PDF becomes the first attachment, ahead of the ledger and any
                    ' other files.
                    If blnEmail Then
                        'name PDF
                        Dim fn As String = strPath.ToLower.Replace(".rtf", ".pdf")

                        'convert to PDF in all instances
                        Dim ToName As String = ""
                        Dim ToEmail As String = ""
                        Dim ToManager As String = ""
                        Dim ToManagerEmail As String = ""
                        Dim ToClientName As String = ""

                        ' Field-code values are looked up for the primary contact of
                        ' gCore.CurrentUnitAccount, not the selected row, so that global account
                        ' must have a primary contact.
                        GetEmailParameters(ObjectTypes.Contact, gCore.CurrentUnitAccount.PrimaryContact.ContactID, gCore.CurrentClient.ClientID, gCore.CurrentGroup.ID,
                                           ToEmail, ToName, ToManager, ToManagerEmail, ToClientName)

                        SaveRTFDocumentAs(strPath, fn, 2, msg)

                        'add PDF to attachments
                        lstOtherAttachments.Insert(0, fn)

                        Dim blnSent As Boolean = False

                        Dim cParams = New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                        Dim ea As New EmailLibrary.Email(cParams, EmailLibrary.Email.EmailProviders.Default)
                        ' The beta path splits the To text on ';' and drops blank and repeated
                        ' entries. The entries are not trimmed. Example: 'x;x; ;y' gives the
                        ' recipients 'x' and 'y'.
                        If EmailLibrary.Email.IsEmailBeta(cParams) Then
                            Dim sendRecipients As New List(Of String)
                            Dim sendArray() = strTo.Split(";")
                            For i = 0 To sendArray.Length - 1
                                If sendArray(i).Trim() <> "" And Not sendRecipients.Contains(sendArray(i)) Then
                                    sendRecipients.Add(sendArray(i))
                                End If
                            Next
                            Dim arAttachments As New List(Of CommonClasses.AttachmentHelper)
                            For Each s As String In lstOtherAttachments
                                arAttachments.Add(New AttachmentHelper(s))
                            Next
                            Dim arFieldCodeList As New List(Of EmailLibrary.Classes.FieldCodeHelper)
                            arFieldCodeList.AddRange({New EmailLibrary.Classes.FieldCodeHelper("[Name]", ToName),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[Manager]", ToManager),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", ToManagerEmail),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", ToClientName),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                                                   New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")})
                            ' Sent with the Escrow_Document setting and linked to the ID of the
                            ' global current unit account.
                            ea.SendEmail(EmailLibrary.Email.EmailSettingTypes.Escrow_Document, False, sendRecipients, Nothing, arAttachments, "", "", msg, arFieldCodeList, Nothing, False, ObjectTypes.UnitAccount, gCore.CurrentUnitAccount.ID, Nothing)
                        Else

                            ' The non-beta path passes the raw To text and the attachment list to
                            ' SendEmail. The sender address is looked up from the user's RefID.
                            SendEmail(strTo, GetEmailAddressFromUserID(gUsr.RefID), gUsr.DisplayFL, New ArrayList, lstOtherAttachments, EmailFactory.Email.Setting.EmailSettingTypes.EscrowDocuments, msg)
                        End If
                    End If

                    'save escrow document as concession doc for account
                    SaveDocToArchive1(tPDocPath, tPDocName, 0, ObjectTypes.AccountDocuments, CurrentUnitAccount.ID,
                                      ObjectTypes.AccountLetters, TemplateID, tPDocID, msg)

                    ' The document is attached to the unit account only when requested and when
                    ' both path parts are non-blank. The extension keeps its dot, for example
                    ' '.rtf'.
                    If blnAttach And tPDocPath.Trim <> "" And tPDocName.Trim <> "" Then
                        Dim doc As Document
                        doc = New Document
                        doc.AddedBy = gUsr.DisplayFL
                        doc.CreatedBy = gUsr.RefID
                        doc.DocPath = tPDocPath & tPDocName
                        doc.DocTitle = TemplateName
                        doc.Extension = tPDocName.Substring(tPDocName.LastIndexOf("."))
                        doc.ItemID = CurrentUnitAccount.ID
                        doc.ItemType = ObjectTypes.UnitAccount
                        doc.State = ObjectStates.Active
                        doc.CreateUniqueName(doc.DocPath)
                        doc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), msg)
                    End If

                    ' iPrintEmail encodes the delivery method: 2 is print and email, 1 is email
                    ' only and 0 is print only. With neither box checked it keeps its default of
                    ' 0.
                    Dim bPrint As Integer = 0
                    Dim iPrintEmail As Integer
                    If blnPrint And blnEmail Then
                        iPrintEmail = 2
                    ElseIf blnEmail Then
                        iPrintEmail = 1
                    ElseIf blnPrint Then
                        iPrintEmail = 0
                    End If

                    ' One transaction row is logged for each delivered document. It records the
                    ' archive ID, account ID and number, short unit address, preparer, template,
                    ' delivery code, the To text and the creating user.
                    sSQL = "INSERT INTO EscrowDocsTransactions (PDocID, UnitAccountID, AccountNumber, UnitAddress, Preparer, TemplateID, DeliveryMethod, Email, CreatedBy) " &
                        "VALUES (" & iNull(tPDocID, 1, True) & ", " &
                        iNull(CurrentUnitAccount.ID, 1, True) & ", " &
                        sNull(CurrentUnitAccount.AccountNumber, 1, True) & ", " &
                        sNull(CurrentUnitAccount.Unit.AddressShort, 1, True) & ", " &
                        sNull(gUsr.DisplayFL, 1, True) & ", " &
                        iNull(TemplateID, 1, True) & ", " &
                        iNull(iPrintEmail, 1, True) & ", " &
                        sNull(strTo, 1, True) & ", " &
                        iNull(gUsr.RefID, 1, True) & ")"
                    Globals.DT.InsertUnique(sSQL, msg, bPrint)

                    MsgBox("Delivery of " & TemplateName & " is completed.", MsgBoxStyle.Information, "Escrow Document Delivery")

                Else
                    ' Reached when generation produced no document. If EDError is empty, the
                    ' handler ends silently.
                    If Not EDError = "" Then
                        MsgBox("The escrow document failed for the following reason:  " & EDError, MsgBoxStyle.Exclamation, "Escrow Document Failed")
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Recreated for each escrow run. Because the field is WithEvents, DoWork and
    ''' RunWorkerCompleted are wired to each new instance when it is assigned.
    ''' </summary>
    Private WithEvents bwLoadEscrowDoc As BackgroundWorker
    Dim WithEvents fStatus As frmStatus
    ''' <summary>
    ''' Written on the worker thread, and read on the UI thread only after the status dialog has
    ''' returned.
    ''' </summary>
    Dim pe As PrintEngine
    ''' <summary>
    ''' Runs on a thread-pool thread. It generates the document from TemplateID, arFieldCodeValues,
    ''' the selected account's ID, ClosingDate and the user's display name.
    ''' </summary>
    Private Sub bwLoadEscrowDoc_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadEscrowDoc.DoWork
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Reset on each run so that an error from an earlier run is not reported again.
            EDError = ""

            pe = New PrintEngine
            pe.GenerateEscrowDocument(TemplateID, arFieldCodeValues, CurrentUnitAccount.ID, ClosingDate, gUsr.DisplayFL, EDError)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            ' An exception rethrown here reaches RunWorkerCompleted as e.Error.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. Closing fStatus releases the escrow handler's ShowDialog so it
    ''' can go on to read pe.
    ''' </summary>
    Private Sub bwLoadEscrowDoc_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadEscrowDoc.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not fStatus Is Nothing Then
                fStatus.Close()
            End If
            ' A worker exception is reported here. pe may then hold no documents, in which case
            ' the handler checks EDError as well.
            If e.Error IsNot Nothing Then
                MsgBox("The escrow document failed for the following reason:  " & e.Error.Message, MsgBoxStyle.Exclamation, "Escrow Document Failed")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

#Region " Collapsible Code"

    ''' <summary>
    ''' A non-current account together with its six cell values, kept so its row can be recreated
    ''' when prior owners are shown, without querying again.
    ''' </summary>
    Private Class PriorOwner
        Public Property Tag As UnitAccount
        Public Property ObjArray As Object()
    End Class

    ''' <summary>
    ''' Marked Serializable for saving and loading through FormSettings. ShowPriorOwners starts
    ''' True, so prior owners show until the user turns them off and the setting is saved.
    ''' </summary>
    <Serializable()>
    Class Settings
        Inherits FormSettings

        Private mShowPriorOwners As Boolean = True
        Public Property ShowPriorOwners As Boolean
            Get
                Return Me.mShowPriorOwners
            End Get
            Set(ByVal value As Boolean)
                Me.mShowPriorOwners = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' True while SelectUnit loads and while LoadUnitAccounts creates each row. While it is True,
    ''' dgAccounts_SelectionChanged clears the global account instead of following the grid.
    ''' </summary>
    Dim bLoading As Boolean = False
    ''' <summary>
    ''' Set by a double-click and cleared by the View and Edit handlers.
    ''' </summary>
    Dim bDoubleClicking As Boolean = False

    ''' <summary>
    ''' Holds the persisted prior-owner toggle. It is loaded on Load and saved on each toggle.
    ''' </summary>
    Private fSettings As New Settings

    Private Sub bbiShowHide_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiShowHide.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' The selected row is remembered so the selection can be restored, or moved, after
            ' rows are added or removed.
            Dim r As DataGridViewRow = Nothing
            If dgAccounts.SelectedRows.Count > 0 Then r = dgAccounts.SelectedRows(0)
            ' Down means show: a new row is built for each cached PriorOwner from its saved tag
            ' and cell values. The accounts are not queried again.
            If bbiShowHide.Down Then
                For Each rw As PriorOwner In mARPriorOwners
                    Dim newRow As New DJDataGridViewRow
                    newRow.Tag = rw.Tag
                    newRow.CreateCells(dgAccounts, rw.ObjArray)
                Next
                bbiShowHide.Caption = "Hide Prior Owners"
            Else
                ' Up means hide: non-current rows are collected first and removed afterwards, so
                ' the AllRows collection is not changed while it is being walked.
                Dim arOldOwners As New ArrayList
                For Each dgr As DataGridViewRow In dgAccounts.AllRows
                    If Not CType(dgr.Tag, UnitAccount).IsCurrent Then arOldOwners.Add(dgr)
                Next
                For Each oldRow As DataGridViewRow In arOldOwners
                    dgAccounts.RemoveRow(oldRow)
                Next
                bbiShowHide.Caption = "Show Prior Owners"
            End If

            ' If the remembered row is still in the grid, it is reselected unless it is already
            ' selected. If it was a prior owner that has just been hidden, the first remaining row
            ' is selected instead.
            If Not r Is Nothing Then
                If dgAccounts.AllRows.Contains(r) Then
                    Dim blSel As Boolean = True

                    If dgAccounts.SelectedRows.Count > 0 Then
                        If dgAccounts.SelectedRows(0) Is r Then blSel = False
                    End If
                    If blSel Then dgAccounts.SelectRow(r)
                ElseIf dgAccounts.AllRows.Count > 0 Then
                    dgAccounts.SelectRow(dgAccounts.AllRows(0))
                End If
            End If

            ' The toggle is saved at once, so the next Load restores it.
            fSettings.ShowPriorOwners = bbiShowHide.Down
            fSettings.SaveFormSettings(fSettings)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilt by each LoadUnitAccounts with every non-current account, whether or not it is shown.
    ''' bbiShowHide_ItemClick reads it to bring those rows back.
    ''' </summary>
    Dim mARPriorOwners As ArrayList

    ''' <summary>
    ''' Detaches the anchor, sizes the grid to the control minus a 2-pixel margin and the toolbar
    ''' dock's height, and then anchors it on all four sides again. DoEvents lets pending messages
    ''' run around the resize. Example: a 600×400 control with a 30-pixel dock gives a 598×368 grid.
    ''' </summary>
    Private Sub frmOwnerAccounts_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Application.DoEvents()

            dgAccounts.Anchor = AnchorStyles.None
            dgAccounts.Size = New Size(Me.Width - 2, Me.Height - 2 - StandaloneBarDockControl1.Height)
            Application.DoEvents()
            dgAccounts.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Set by SelectUnit and passed to the entry form in Add, View and Edit.
    ''' </summary>
    Private bIsRentalOwnerAccount As Boolean = False
    Private bIsRenterAccount As Boolean = False

#Region " Private Methods "

    ''' <summary>
    ''' True when the user has either the full or the limited contact-management role. The result is
    ''' passed to the entry form.
    ''' </summary>
    Private Function CanEditContacts() As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return gUsr.CheckRoleProperty("Manage Unit Contacts") Or gUsr.CheckRoleProperty("Manage Unit Contacts (limited)")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Function

    Public Sub SelectUnit(IsRentalOwner As Boolean, IsRenter As Boolean)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {IsRentalOwner, IsRenter}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' bLoading stays True through the reload, the relabelling and the permission check, so
            ' selection changes during that time leave gCore untouched.
            Me.SuspendLayout()
            bLoading = True

            bIsRentalOwnerAccount = IsRentalOwner
            bIsRenterAccount = IsRenter

            ' Rows are built before the captions change, so LoadUnitAccounts sets the window title
            ' from the client's module before the branch below overwrites it.
            Call LoadUnitAccounts()

            Try
                ' Sorting is turned off after loading, and any failure to do so is ignored.
                dgAccounts.DisableSorting()
            Catch

            End Try

            ' Renter mode relabels the toolbar and the 'Primary Owner' column header for tenants
            ' and hides the wizard. Otherwise the owner captions are restored and the wizard is
            ' shown.
            If bIsRenterAccount Then
                Me.Text = "Tenant Accounts"

                Try
                    ' The column is found by its FieldName, which stays 'Primary Owner' in both
                    ' modes. Only the header text changes, so the lookup still works when
                    ' switching back. Errors are ignored.
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In CType(Me.dgAccounts.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns
                        If c.FieldName = "Primary Owner" Then
                            dgAccounts.SetColumnHeaderText(CType(Me.dgAccounts.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.IndexOf(c), "Primary Tenant")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                End Try

                bbiView.Caption = "View Tenant Account Details"
                bbiAdd.Caption = "Add New Tenant Account"
                bbiEDit.Caption = "Edit Tenant Account"
                bbiDelete.Caption = "Delete Tenant Account"
                bbiShowHide.Caption = "Show Prior Tenants"
                bbiOwnerContactReport.Caption = "Contact Report"

                Me.bbiNewOwnerWiz.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Else
                Me.Text = "Owner Accounts"

                Try
                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In CType(Me.dgAccounts.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns
                        If c.FieldName = "Primary Owner" Then
                            dgAccounts.SetColumnHeaderText(CType(Me.dgAccounts.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns.IndexOf(c), "Primary Owner")
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                End Try

                bbiView.Caption = "View Owner Account Details"
                bbiAdd.Caption = "Add New Owner Account"
                bbiEDit.Caption = "Edit Owner Account"
                bbiDelete.Caption = "Delete Owner Account"
                bbiShowHide.Caption = "Show Prior Owners"
                bbiOwnerContactReport.Caption = "Owner Contact Report"

                Me.bbiNewOwnerWiz.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If

            ' Permissions are applied before the reselection below, so that bReadOnly is already
            ' correct when the selection handler sets the button states.
            Call LoadPermissions()

            bLoading = False

            ' Clearing and reselecting the row chosen by LoadUnitAccounts lets the selection
            ' handling run again now that bLoading is False. That updates the global account, the
            ' button states and the change event.
            If dgAccounts.SelectedRows.Count > 0 Then
                Dim r As DataGridViewRow = dgAccounts.SelectedRows(0)
                dgAccounts.ClearSelection()
                dgAccounts.SelectRow(r)
            End If
            Me.ResumeLayout()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' The matching row is selected through SelectRow. Only rows in the grid are searched, and if
    ''' no row matches, the selection is unchanged.
    ''' </summary>
    Public Sub SelectUnitAccount(UnitAccountID As Integer)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {UnitAccountID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Matching is by ID, so it still works after a reload has replaced the UnitAccount
            ' objects.
            For Each r As DataGridViewRow In dgAccounts.AllRows
                If UnitAccountID = CType(r.Tag, UnitAccount).ID Then
                    dgAccounts.SelectRow(r)
                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub LoadFormSettings()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' fSettings passes itself in to be filled from the saved settings.
            fSettings.LoadFormSettings(fSettings)

            ' Setting Down before any rows are loaded means the first LoadUnitAccounts already
            ' honours the saved choice.
            bbiShowHide.Down = fSettings.ShowPriorOwners

            If bbiShowHide.Down Then
                bbiShowHide.Caption = "Hide Prior Owners"
            Else
                bbiShowHide.Caption = "Show Prior Owners"
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Read-only means the user has neither the full nor the limited owner-accounts role.
            If (Not gUsr.CheckRoleProperty("Manage Unit Owner Accounts") And
                Not gUsr.CheckRoleProperty("Manage Unit Owner Accounts (limited)")) Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            ' Read-only disables Add, Edit, Delete and the wizard. Otherwise only Add is enabled
            ' here, and Edit, Delete and the wizard are left to the selection handler, which also
            ' requires a selected row.
            If bReadOnly = True Then
                bbiAdd.Enabled = False
                bbiEDit.Enabled = False
                bbiDelete.Enabled = False
                bbiNewOwnerWiz.Enabled = False
            Else
                bbiAdd.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the LoadUnitAccounts procedure for gCore.CurrentUnit and wraps each
    ''' data row in a UnitAccount with its primary contact. It keeps the previously selected ID
    ''' selected when it can, and then refreshes the wizard and escrow buttons.
    ''' </summary>
    Private Sub LoadUnitAccounts()
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clients whose main module is ARMS get the tenant title. SelectUnit sets the title
            ' again after calling this method.
            If Not gCore.CurrentClient Is Nothing Then
                If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.ARMS Then
                    Me.Text = "Tenant Accounts"
                Else
                    Me.Text = "Owner Accounts"
                End If
            End If

            Debug.Print("get ds - " & DateTime.Now.ToString)

            Dim ds As New DataSet
            Dim msg As String = ""
            Dim sSQL As String = ""
            Dim DefaultRow As DataGridViewRow = Nothing
            ' CurrentUAID is the ID of the previously selected account, or 0 if there was none.
            ' Errors while casting the tag are ignored.
            Dim CurrentUAID As Integer = 0

            Try
                If dgAccounts.SelectedRows.Count > 0 Then
                    CurrentUAID = CType(dgAccounts.SelectedRows(0).Tag, UnitAccount).ID
                End If
            Catch ex As Exception
            End Try

            ' Clearing the grid discards the old rows. mARPriorOwners is reset next, so it holds
            ' only accounts from this load.
            dgAccounts.ClearDG()

            Debug.Print("DG Cleared - " & DateTime.Now.ToString)

            mARPriorOwners = New ArrayList

            ' Without a current unit the grid stays empty, and the default-row selection below
            ' finds nothing.
            If Not gCore.CurrentUnit Is Nothing Then
                ' The account type passed is always Owner, in tenant mode as well.
                sSQL = "EXEC LoadUnitAccounts " & iNull(gCore.CurrentUnit.UnitID, 1, True) & ", " & iNull(UnitAccount.AccountTypes.Owner, 1, True)

                '''LOAD DS
                Globals.DT.SelectFill(sSQL, "UA", ds, msg)

                Dim nPriorCount As Integer = 0

                Debug.Print("DS Loaded - " & DateTime.Now.ToString)

                For Each dr As DataRow In ds.Tables("UA").Rows
                    ' Each data row becomes a new UnitAccount whose primary contact is loaded
                    ' individually.
                    Dim ua As UnitAccount = New UnitAccount(dr, False)
                    Dim r As New DJDataGridViewRow

                    Dim sDates As String = ""
                    Dim sOwnerName As String = ""

                    ua.LoadPrimaryContact(msg)
                    ' The account shares the global unit object.
                    ua.Unit = gCore.CurrentUnit

                    If Not ua.PrimaryContact Is Nothing Then
                        sOwnerName = ua.PrimaryContact.DisplayName

                        ' The name of a current account's primary contact is written back to the
                        ' unit. If several accounts are current, the last one read wins.
                        If ua.IsCurrent Then
                            gCore.CurrentUnit.CurrentPrimaryOwnerDisplayName = sOwnerName
                        End If
                    End If

                    ' Date text is empty when there is no valid start date. It is 'start - end'
                    ' when the end is on or after the start, and 'start - Current' otherwise.
                    ' Example: an end date earlier than the start date produces '<start> -
                    ' Current'.
                    If IsDate(ua.StartDate) Then
                        sDates = CDate(ua.StartDate).ToShortDateString
                        If dNull(ua.EndDate, 0, True) >= dNull(ua.StartDate, 0, True) Then
                            sDates &= " - " & CDate(ua.EndDate).ToShortDateString
                        Else : sDates &= " - Current"
                        End If
                    End If

                    r.Tag = ua

                    Dim sLotNumber As String
                    Dim sUnitNumber As String
                    sLotNumber = ""
                    sUnitNumber = ""

                    ' Lot and unit numbers fall back to empty text if reading them throws.
                    Try
                        sLotNumber = gCore.CurrentUnit.LotNumber.ToString
                    Catch ex As Exception
                    End Try

                    Try
                        sUnitNumber = gCore.CurrentUnit.UnitNumber.ToString
                    Catch ex As Exception
                    End Try

                    ''create cells for grid
                    Dim lastBLevel As Boolean = bLoading
                    ' bLoading is forced True while cells are created, so any selection change
                    ' caused by the new row is ignored. It is then restored to its earlier value,
                    ' so it stays True when called from SelectUnit.
                    bLoading = True

                    ' With prior owners shown every account gets a row, and otherwise only current
                    ' ones do. Each non-current account is also cached as a PriorOwner with the
                    ' same six cell values, so the toggle can add it later.
                    If bbiShowHide.Down Then
                        r.CreateCells(dgAccounts, New Object() {ua.TenDigitAccountNumber, sUnitNumber, sLotNumber, sDates, sOwnerName, ua.AlternateStatus})
                    ElseIf ua.IsCurrent Then
                        r.CreateCells(dgAccounts, New Object() {ua.TenDigitAccountNumber, sUnitNumber, sLotNumber, sDates, sOwnerName, ua.AlternateStatus})
                    End If

                    If Not ua.IsCurrent Then
                        Dim po As New PriorOwner
                        po.Tag = ua
                        po.ObjArray = New Object() {ua.TenDigitAccountNumber, sUnitNumber, sLotNumber, sDates, sOwnerName, ua.AlternateStatus}
                        mARPriorOwners.Add(po)
                    End If

                    bLoading = lastBLevel

                    ' The previously selected account becomes the default only if its row was
                    ' actually added, so a hidden prior owner does not qualify.
                    If ua.ID = CurrentUAID And dgAccounts.AllRows.Contains(r) Then DefaultRow = r
                Next

                Debug.Print("Mass Added - " & DateTime.Now.ToString)

                ds.Dispose()
                ds = Nothing
                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            End If

            'set the default row
            If Not DefaultRow Is Nothing Then
                ' Restores the earlier selection, or falls back to the first row. The global
                ' account is also set directly, because the selection handler clears it while
                ' bLoading is True.
                dgAccounts.SelectRow(DefaultRow)
                gCore.CurrentUnitAccount = DefaultRow.Tag
            ElseIf dgAccounts.AllRows.Count > 0 Then
                dgAccounts.SelectRow(dgAccounts.AllRows(0))
                gCore.CurrentUnitAccount = dgAccounts.AllRows(0).Tag
            End If

            ' Enabled whenever any row exists. The selection handler and LoadPermissions can
            ' narrow this afterwards.
            bbiNewOwnerWiz.Enabled = (dgAccounts.AllRows.Count > 0)

            ' The escrow button is shown only when gMgmtCO.UseResaleDocs is set and the user has
            ' the 'Generate Escrow Documents' role.
            If gMgmtCO.UseResaleDocs And gUsr.CheckRoleProperty("Generate Escrow Documents", True) Then
                bbiEscrowDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                bbiEscrowDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

            ' Grid properties are applied after all rows are in place.
            dgAccounts.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Uses the same account choice and reload as bbiNewOwnerWiz_ItemClick, but also passes the
    ''' alert to the wizard.
    ''' </summary>
    Public Sub OpenChangeOfOwnerWizardFromAlert(ByVal alt As Alerts.Alert)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {alt}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ua As UnitAccount = Nothing
            If dgAccounts.SelectedRows.Count > 0 Then
                ua = dgAccounts.SelectedRows(0).Tag
            Else
                For Each r As DataGridViewRow In dgAccounts.AllRows
                    If CType(r.Tag, UnitAccount).IsCurrent Then
                        ua = r.Tag
                        Exit For
                    End If
                Next
            End If

            If Not ua Is Nothing Then
                fCOOW = New frmChangeOwnerWizard(ua, gCore.CurrentUnit, alt)
                If fCOOW.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    dgAccounts.ClearSelection()
                    Call LoadUnitAccounts()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a five-column HTML table with a title, today's date, the account number and the
    ''' client name. Below that come the unit address and one bordered section for the primary
    ''' owner, each other owner, the primary occupant, each other occupant and each third party. The
    ''' result is shown in the report viewer.
    ''' </summary>
    Private Sub RunOwnerContactReport(ua As UnitAccount)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {ua}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim cPriOwner As Contact = Nothing
            Dim arOtherOwners As New ArrayList
            Dim cPriOccupant As Contact = Nothing
            Dim arOtherOccupants As New ArrayList
            Dim ar3rdParties As New ArrayList

            Dim sUnitAddress As String = GetUnitAddress(ua.Unit)
            ' LoadContacts fills the ByRef holders. A contact flagged as both owner and occupant
            ' appears in both sections.
            LoadContacts(ua, cPriOwner, arOtherOwners, cPriOccupant, arOtherOccupants, ar3rdParties)

            Dim h As New StringBuilder
            h.AppendLine("<html>" & vbCrLf)
            h.AppendLine("<body style=""font-family:Arial; "">" & vbCrLf)
            h.AppendLine("  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf)
            h.AppendLine("    <tr>" & vbCrLf)
            h.AppendLine("      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf)
            h.AppendLine("        Owner Contact Report</td>" & vbCrLf)
            h.AppendLine("    </tr>" & vbCrLf)
            h.AppendLine("    <tr>" & vbCrLf)
            h.AppendLine("      <td colspan=""5"" align=""center"">" & vbCrLf)
            ' Today is rendered with the current culture's default date format.
            h.AppendLine("        " & Today & "</td>" & vbCrLf)
            h.AppendLine("    </tr>" & vbCrLf)
            h.AppendLine("    <tr>" & vbCrLf)
            h.AppendLine("      <td colspan=""5"" align=""center"">" & vbCrLf)
            h.AppendLine("        Account #: " & ua.AccountNumber & "</td>" & vbCrLf)
            h.AppendLine("    </tr>" & vbCrLf)
            h.AppendLine("    <tr>" & vbCrLf)
            h.AppendLine("      <td colspan=""5"" align=""center"">" & vbCrLf)
            h.AppendLine("        " & gCore.CurrentClient.Name & "</td>" & vbCrLf)
            h.AppendLine("    </tr>" & vbCrLf)
            h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
            h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
            h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
            h.AppendLine("    <tr>" & vbCrLf)
            h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            h.AppendLine("        Unit Address:&nbsp;&nbsp;</td>" & vbCrLf)
            h.AppendLine("      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            h.AppendLine("        " & sUnitAddress & "</td>" & vbCrLf)
            h.AppendLine("    </tr>" & vbCrLf)

            ' With no primary owner, that section is left out.
            If Not cPriOwner Is Nothing Then
                h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
                h.AppendLine("    <tr>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        Primary Owner:&nbsp;&nbsp;</td>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        " & GetContactMailingAddress(cPriOwner) & "</td>" & vbCrLf)
                ' GetContactPhones adds the last three cells, so each contact row has five cells
                ' to match colspan 5.
                GetContactPhones(h, cPriOwner)
                h.AppendLine("    </tr>" & vbCrLf)
            End If

            For Each c As Contact In arOtherOwners
                h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
                h.AppendLine("    <tr>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        Owner:&nbsp;&nbsp;</td>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        " & GetContactMailingAddress(c) & "</td>" & vbCrLf)
                GetContactPhones(h, c)
                h.AppendLine("    </tr>" & vbCrLf)
            Next

            If Not cPriOccupant Is Nothing Then
                h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
                h.AppendLine("    <tr>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        Primary Occupant:&nbsp;&nbsp;</td>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        " & GetContactMailingAddress(cPriOccupant) & "</td>" & vbCrLf)
                GetContactPhones(h, cPriOccupant)
                h.AppendLine("    </tr>" & vbCrLf)
            End If

            For Each c As Contact In arOtherOccupants
                h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
                h.AppendLine("    <tr>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        Occupant:&nbsp;&nbsp;</td>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        " & GetContactMailingAddress(c) & "</td>" & vbCrLf)
                GetContactPhones(h, c)
                h.AppendLine("    </tr>" & vbCrLf)
            Next

            For Each c As Contact In ar3rdParties
                h.AppendLine("    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf)
                h.AppendLine("    <tr>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        3rd Party:&nbsp;&nbsp;</td>" & vbCrLf)
                h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
                h.AppendLine("        " & GetContactMailingAddress(c) & "</td>" & vbCrLf)
                GetContactPhones(h, c)
                h.AppendLine("    </tr>" & vbCrLf)
            Next

            h.AppendLine("  </table>" & vbCrLf)
            h.AppendLine("</body>" & vbCrLf)
            h.AppendLine("</html>" & vbCrLf)

            ' The finished HTML is wrapped in a BasicHTMLReport and opened in the report viewer.
            Dim report As CommonClasses.ReportBase = New BasicHTMLReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), "Owner Contact Report", h.ToString())
            ReportGenUtility.Functions.ShowReportViewer(report, False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Lists phones and then emails in two parallel cells, labels in one and values in the other,
    ''' each line ending in &lt;br /&gt; so the lines pair up. Example: one Home phone and one Work
    ''' email give 'Home Phone:' and 'Work Email:' next to their values. A contact with neither gets
    ''' &amp;nbsp; so the cells are not empty.
    ''' </summary>
    Private Sub GetContactPhones(ByRef h As StringBuilder, ByVal c As Contact)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {h, c}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sbPhoneTypes As New StringBuilder
            Dim sbPhoneNumbers As New StringBuilder

            For Each p As Phone In c.Phones
                sbPhoneTypes.Append(p.PhoneTypeName & " Phone:&nbsp;&nbsp;<br />")
                sbPhoneNumbers.Append(p.ToString & "<br />")
            Next

            For Each e As CommonClasses.EmailAddress In c.EmailAddresses
                sbPhoneTypes.Append(e.EmailTypeName & " Email:&nbsp;&nbsp;<br />")
                sbPhoneNumbers.Append(e.Email & "<br />")
            Next

            If String.IsNullOrEmpty(sbPhoneTypes.ToString()) Then sbPhoneTypes.Append("&nbsp;")
            If String.IsNullOrEmpty(sbPhoneNumbers.ToString()) Then sbPhoneNumbers.Append("&nbsp;")

            h.AppendLine("      <td width=""100%"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">&nbsp;</td>" & vbCrLf)
            h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            h.AppendLine("        " & sbPhoneTypes.ToString() & "</td>" & vbCrLf)
            h.AppendLine("      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf)
            h.AppendLine("        " & sbPhoneNumbers.ToString() & "</td>" & vbCrLf)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Returns HTML lines: the name, an optional C/O line, the street with ', unit' when there is a
    ''' unit number, and an optional second street line. Then comes city, state and zip, with a
    ''' comma only between city and state and two spaces before the zip. A country line is added
    ''' unless the country is a US spelling. Example: state and zip without a city give 'State  Zip'
    ''' with no comma.
    ''' </summary>
    Private Function GetContactMailingAddress(ByVal c As Contact) As String
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {c}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim h As New StringBuilder
            Dim sMailingAddress As String

            h.AppendLine(c.DisplayName & "<br />")

            If c.InCareOf <> "" Then h.AppendLine("C/O: " & c.InCareOf & "<br />")
            h.AppendLine(c.Address1 & IIf(c.UnitNumber <> "", ", " & c.UnitNumber, "") & "<br />")

            If c.Address2 <> "" Then h.AppendLine(c.Address2 & "<br />")

            If c.City <> "" Then h.AppendLine(c.City)
            If c.State <> "" Then
                If c.City <> "" Then h.AppendLine(", " & c.State) Else h.AppendLine(c.State)
            End If
            If c.ZipCode <> "" Then
                If c.City <> "" Or c.State <> "" Then h.AppendLine("  " & c.ZipCode) Else h.AppendLine(c.ZipCode)
            End If

            ' The country check ignores case against three US spellings. Any other non-empty
            ' value, for example 'Canada', is appended after a line break.
            If c.Country <> "" And c.Country.ToLower <> "usa" And c.Country.ToLower <> "united states" And c.Country.ToLower <> "united states of america" Then h.AppendLine("<br />" & c.Country)

            sMailingAddress = h.ToString

            Return sMailingAddress

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Same layout as GetContactMailingAddress, without the name and C/O lines, and using the
    ''' unit's Zip field.
    ''' </summary>
    Private Function GetUnitAddress(ByVal u As Unit) As String
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {u}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim h As New StringBuilder
            Dim sUnitAddress As String

            h.AppendLine(u.Address1 & IIf(u.UnitNumber <> "", ", " & u.UnitNumber, "") & "<br />")

            If u.Address2 <> "" Then h.AppendLine(u.Address2 & "<br />")

            If u.City <> "" Then h.AppendLine(u.City)
            If u.State <> "" Then
                If u.City <> "" Then h.AppendLine(", " & u.State) Else h.AppendLine(u.State)
            End If
            If u.Zip <> "" Then
                If u.City <> "" Or u.State <> "" Then h.AppendLine("  " & u.Zip) Else h.AppendLine(u.Zip)
            End If

            If u.Country <> "" And u.Country.ToLower <> "usa" And u.Country.ToLower <> "united states" And u.Country.ToLower <> "united states of america" Then h.AppendLine("<br />" & u.Country)

            sUnitAddress = h.ToString

            Return sUnitAddress

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Sorts each row from LoadUnitAccountContacts into roles. Owner, occupant and third party are
    ''' tested independently, so one contact can land in several lists. If several rows are marked
    ''' primary, the last one read becomes the primary.
    ''' </summary>
    Private Sub LoadContacts(ua As UnitAccount, ByRef priOwner As Contact, ByRef arOtherOwners As ArrayList, ByRef priOccupant As Contact, ByRef arOtherOccupants As ArrayList, ByRef ar3rdParties As ArrayList)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {ua, priOwner, arOtherOwners, priOccupant, arOtherOccupants, ar3rdParties}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim uaID As Integer = 0
            Dim msg As String = ""
            Dim dsCon As New DataSet
            Dim sSQL As String = ""
            uaID = ua.ID

            'get owners and occupants
            sSQL = "EXEC LoadUnitAccountContacts " & iNull(uaID, 1, True)

            Globals.DT.SelectFill(sSQL, "Con", dsCon, msg)
            ' Any error text from the fill is raised as an exception, which the outer handler logs
            ' and rethrows.
            If msg <> "" Then Throw New Exception(msg)
            Dim nPLevel As Integer = 0

            ' The outputs are reset first, so callers can pass in lists they reuse.
            priOwner = Nothing
            arOtherOwners.Clear()
            priOccupant = Nothing
            arOtherOccupants.Clear()
            ar3rdParties.Clear()

            'evaluate owners
            For Each dr As DataRow In dsCon.Tables("Con").Rows
                ' One Contact object per row is shared by every list it joins, so the ' (renter)'
                ' suffix shows in each section where that contact appears.
                Dim c As Contact = New Contact(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr, False)
                Dim ot As UnitAccountContact = New UnitAccountContact()

                If bNull(dr("IsOwner"), 0, True) Then
                    If bNull(dr("IsPrimary"), 0, True) Then
                        priOwner = c
                    Else
                        arOtherOwners.Add(c)
                    End If
                End If

                If bNull(dr("IsOccupant"), 0, True) Then
                    ' The renter suffix applies only to contacts flagged as occupants.
                    If bNull(dr("IsRenter"), 0, True) Then
                        c.DisplayName &= " (renter)"
                    End If

                    If bNull(dr("IsPrimaryOccupant"), 0, True) Then
                        priOccupant = c
                    Else
                        arOtherOccupants.Add(c)
                    End If
                End If

                If bNull(dr("Is3rdParty"), 0, True) Then
                    ar3rdParties.Add(c)
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a transaction-history PDF for the selected account, starting from the first day of
    ''' the month lookback months ago. It renames the file to OwnerLedger.pdf in the same folder and
    ''' returns its path, or an empty string on failure.
    ''' </summary>
    Private Function GenerateLedgerFile(ByVal lookback As Integer) As String
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Account Dashboard.Owner Accounts", {lookback}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strPath As String = ""

            ' The inner Try turns any unexpected error into an empty return, so the caller simply
            ' skips the attachment and the outer logger never sees the error.
            Try
                Dim prop1 As String = ""
                Dim prop2 As String = ""
                Dim sCity As String = ""
                Dim sState As String = ""
                Dim sZip As String = ""
                Dim sName As String = ""
                Dim sAddress1 As String = ""
                Dim sAddress2 As String = ""
                Dim sUnit As String = ""
                Dim sCSZ As String = ""
                Dim sMailUnit As String = ""
                Dim sMailCSZ As String = ""
                Dim sMsg As String = ""
                Dim sBalance As String = ""
                Dim sSQL As String = ""
                Dim strPeriod As String = ""

                Dim nTID As Integer = 0
                Dim acctConcessions As Date

                If Not CurrentUnitAccount.Unit Is Nothing Then
                    If CurrentUnitAccount.Unit.Address1 <> "" Then prop1 = CurrentUnitAccount.Unit.Address1
                    If CurrentUnitAccount.Unit.Address2 <> "" Then prop2 = CurrentUnitAccount.Unit.Address2
                    ' A unit number of '0' is treated as no unit number.
                    If CurrentUnitAccount.Unit.UnitNumber <> "" And CurrentUnitAccount.Unit.UnitNumber <> "0" Then sUnit = CurrentUnitAccount.Unit.UnitNumber
                    ' A comma appears only when both city and state are present, and the two
                    ' spaces before the zip are always added. Example: an empty city and state
                    ' with a zip set give two spaces followed by the zip.
                    sCSZ = CurrentUnitAccount.Unit.City & IIf(CurrentUnitAccount.Unit.City <> "" And CurrentUnitAccount.Unit.State <> "", ", ", "") & CurrentUnitAccount.Unit.State & "  " & CurrentUnitAccount.Unit.Zip
                End If

                If Not CurrentUnitAccount.PrimaryContact Is Nothing Then
                    If CurrentUnitAccount.PrimaryContact.DisplayName <> "" Then
                        sName = CurrentUnitAccount.PrimaryContact.DisplayName
                    End If
                    sAddress1 = CurrentUnitAccount.PrimaryContact.Address1
                    sAddress2 = CurrentUnitAccount.PrimaryContact.Address2
                    sMailUnit = CurrentUnitAccount.PrimaryContact.UnitNumber
                    sMailCSZ = CurrentUnitAccount.PrimaryContact.City & IIf(CurrentUnitAccount.PrimaryContact.City <> "" And CurrentUnitAccount.PrimaryContact.State <> "", ", ", "") & CurrentUnitAccount.PrimaryContact.State & "  " & CurrentUnitAccount.PrimaryContact.ZipCode
                End If
                sBalance = ""

                ' Example: a lookback of 3 on a day in mid-May gives a day in mid-February, which
                ' the next step moves to the first of February.
                Dim getAcctCon As Date = DateAdd(DateInterval.Month, -lookback, Today())

                acctConcessions = getAcctCon

                acctConcessions = New Date(acctConcessions.Year, acctConcessions.Month, 1)

                Dim sTacct As String = ""
                ' sTacct is the account number, a dash, and the client's default
                ' transaction-account ID. nTID starts at 0 before the lookup.
                sSQL = "EXEC GetDefaultTransAccountIDForClient " & iNull(CurrentUnitAccount.ClientID, 1, True)
                Globals.DT.SelectScalarInteger(sSQL, nTID, sMsg)
                sTacct = CurrentUnitAccount.AccountNumber & "-" & nTID.ToString

                Dim monthsAmount As Decimal
                Dim monthsBal As String = ""
                Dim ds As New DataSet

                ' Ledger rows are loaded from the start date, and the opening balance as of that
                ' date is fetched separately. If either query fails, strPath is still empty and
                ' that empty string is returned.
                sSQL = "EXEC LoadOwnerLedgerDataForEscrowDocs " & iNull(CurrentUnitAccount.ID, 1, True) & ", " & dNull(acctConcessions, 1, True)
                If Globals.DT.SelectFill(sSQL, "ARTransactions", ds, sMsg) Then
                    sSQL = "EXEC GetBalanceForDefaultTAcctAsOfDate " & iNull(CurrentUnitAccount.ID, 1, True) & ", " & dNull(acctConcessions, 1, True)
                    If Globals.DT.SelectScalarObject(sSQL, monthsAmount, "dec", sMsg) Then
                        monthsBal = Functions.FormatCurrency(monthsAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

                        Dim dt As DataTable = ds.Tables("ARTransactions")
                        ' Adds a running Balance column: each row's Amount is added to the opening
                        ' balance in table order. Example: an opening balance of 100 with amounts
                        ' 25 and -40 gives 125 and 85.
                        Dim dc As New DataColumn("Balance", GetType(String))
                        Dim cumBal As Decimal = monthsAmount

                        dt.Columns.Add(dc)
                        dt.AcceptChanges()

                        For Each row As DataRow In dt.Rows
                            cumBal += decNull(row("Amount"), 0, True, Nothing)
                            row("Balance") = cumBal
                        Next

                        dt.AcceptChanges()

                        ' A 'Balance Forward' row is inserted at index 0. It carries the opening
                        ' balance, dated at the start date, with no amount.
                        Dim r As DataRow = dt.NewRow

                        r("Posting Date") = acctConcessions
                        r("Posting Code") = ""
                        r("Description") = "Balance Forward"
                        r("Ref #") = ""
                        r("Amount") = System.DBNull.Value
                        r("Open Amount") = System.DBNull.Value
                        r("Balance") = monthsAmount

                        dt.Rows.InsertAt(r, 0)
                        dt.AcceptChanges()

                        Dim msg As String = ""
                        ' The opening balance is also passed in, already formatted as currency
                        ' with a dollar sign.
                        Dim fin As New TransactionHistoryReportED(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dt, "Homeowner Transaction History",
                                                                     sUnit, sName, prop1, prop2, sAddress1, sAddress2, sMailUnit, sMailCSZ, sCSZ, sTacct,
                                                                     gCore.CurrentClient.LegalName, monthsBal)

                        ' If the HTML report fails to run, its message is shown and an empty path
                        ' is returned.
                        If fin.RunHTMLReport(msg) Then
                            Dim strHTML As String = fin.ReportHTML
                            Try
                                Dim rb As CommonClasses.ReportBase = fin
                                If Not rb Is Nothing Then
                                    Dim mre As New MassReportGenerator
                                    ' strPath is empty before this call and is used afterwards as
                                    ' the path of the generated PDF.
                                    Dim isGood As Boolean = mre.ConvertReportToPDF(strPath, rb, msg, False, False)

                                    If Not isGood Then
                                        MsgBox(msg, MsgBoxStyle.Information, gBrandName)
                                        Return ""
                                    End If

                                    'rename file to expected name
                                    Dim strName As String = strPath.Substring(0, strPath.LastIndexOf("\") + 1) & "OwnerLedger.pdf"

                                    ' An existing OwnerLedger.pdf is deleted first so the move can
                                    ' succeed. Errors while deleting or moving are ignored, and if
                                    ' the move fails the original generated path is returned.
                                    If File.Exists(strName) Then
                                        Try
                                            File.Delete(strName)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                    Try
                                        File.Move(strPath, strName)
                                        strPath = strName
                                    Catch ex As Exception

                                    End Try
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                                Return ""
                            End Try
                        Else
                            MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                    End If
                End If

                Return strPath

            Catch ex As Exception
                Return ""
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Account Dashboard.Owner Accounts")
        End Try
    End Function

#End Region

End Class
