' Edits a multi-unit owner record: its name, description and the set of unit account IDs it
' covers, saved for the current client. Picking units opens a unit selection dialog, maps the
' chosen units to their current unit accounts and diffs them against the held list into added and
' removed account IDs. If any accounts were added, a merge dialog is shown and its grid is kept in
' dgMain. On Save the owner is saved first; then the kept grid merges the listed contacts into
' one, and each removed account gets its own copy of its primary owner contact. Contact and link
' changes go through direct SQL on the DT helper.
Imports AlmeVo.Enums
Imports AlmeVo
Imports Common_Objects
Imports CommonClasses
Imports CaliberData
Imports SharedObjects
Imports Caliber.Shared

''' <summary>
''' Dialog that returns DialogResult.OK only after the owner has been saved successfully; a failed
''' save leaves it open with an error box.
''' </summary>
Public Class frmMUO
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Owner being edited; Nothing for a new owner until btnSave_Click creates one.
    ''' </summary>
    Private curMUO As MultiUnitOwner
    ''' <summary>
    ''' Unit IDs handed to the selection dialog, rebuilt from arUnitAccounts each time the dialog
    ''' opens.
    ''' </summary>
    Private arUnits As New ArrayList
    ''' <summary>
    ''' Unit account IDs (Integers) currently assigned to the owner; this is the list written to
    ''' UnitAccounts on save.
    ''' </summary>
    Private arUnitAccounts As New ArrayList
    ''' <summary>
    ''' Grid taken from the merge dialog; Nothing means no merge runs on save.
    ''' </summary>
    Private dgMain As DataGridView
    ''' <summary>
    ''' Account IDs new in the latest accepted selection; its count decides whether the merge dialog
    ''' is shown.
    ''' </summary>
    Private arAdded As New ArrayList
    ''' <summary>
    ''' Account IDs dropped since the form opened; each one is given a separate owner contact by
    ''' RemoveContacts after the owner saves.
    ''' </summary>
    Private arRemoved As New ArrayList

    ''' <summary>
    ''' Takes the owner to edit, or Nothing to create a new one on save.
    ''' </summary>
    Public Sub New(ByVal muo As MultiUnitOwner)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curMUO = muo
    End Sub

    Private Sub frmMUO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not curMUO Is Nothing Then
            With curMUO
                Me.txtName.Text = .Name
                Me.txtDescription.Text = .Description
                ' The form's list now refers to whatever the owner's UnitAccounts returns, and the
                ' selection diff starts from it.
                arUnitAccounts = .UnitAccounts
            End With
        Else
            ' A new owner starts with empty fields and no accounts.
            Me.txtName.Text = ""
            Me.txtDescription.Text = ""
            arUnitAccounts.Clear()
        End If

        ' Shows how many unit accounts are assigned; the selection handler updates this label too.
        Me.lblUnitCount.Text = arUnitAccounts.Count
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Msg As String = ""
        ' Nothing is written when the name is missing; IsValidated has already shown the message
        ' and focused the box.
        If IsValidated() Then
            ' New owner: created only here, so cancelling the form never creates one.
            If curMUO Is Nothing Then
                curMUO = New MultiUnitOwner
            End If
            With curMUO
                .ClientID = Globals.gCore.CurrentClient.ClientID
                .Description = Me.txtDescription.Text
                .Name = Me.txtName.Text
                ' Sends the list as the selection left it, so removed accounts are no longer part
                ' of the owner.
                .UnitAccounts = arUnitAccounts
                ' Contact merging and removal run only after the owner saves; if this save fails,
                ' neither runs and the dialog stays open.
                If .Save(Msg) Then
                    ' dgMain is set only when accounts were added and the merge dialog was
                    ' accepted.
                    If Not dgMain Is Nothing Then
                        MergeContacts()
                    End If
                    ' Runs after the merge, so a removed account's contact is copied after any
                    ' merge changes are in place.
                    If arRemoved.Count > 0 Then
                        RemoveContacts()
                    End If
                    ' Refreshes the main window's tree by clicking its refresh button, so the
                    ' saved owner appears there.
                    Globals.fMain.uAdmin.fTV.tsbRefresh.PerformClick()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "Save Error")
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' True only when the name box holds text; whitespace alone still passes, because only Nothing
    ''' and "" are rejected.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If Me.txtName.Text Is Nothing Then
            MsgBox("You must first enter a Name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.txtName.Focus()
            IsValidated = False
        ElseIf Me.txtName.Text = "" Then
            MsgBox("You must first enter a Name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Me.txtName.Focus()
            IsValidated = False
        Else
            IsValidated = True
        End If
    End Function

    ''' <summary>
    ''' Without a current client nothing happens, because both the dialog and the save need its
    ''' ClientID.
    ''' </summary>
    Private Sub btnSelectUnits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectUnits.Click
        If Not Globals.gCore.CurrentClient Is Nothing Then
            ' Converts the held accounts back to unit IDs so the dialog can show them as already
            ' selected.
            arUnits = GetUnits(arUnitAccounts)
            Dim fUS As New frmUnitSelection(Globals.gCore.CurrentClient.ClientID, arUnits, 75, True, False, False)
            If fUS.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The added list is rebuilt on every accepted selection. Removals carry over
                ' until Save, and an account that is chosen again leaves the removed list.
                arAdded.Clear()
                ' Selected unit IDs, read from rows whose first cell is checked; each row's Tag
                ' holds its Unit.
                Dim arSelectedUnits As New ArrayList
                Dim arUA As New ArrayList
                For Each r As DataGridViewRow In fUS.dgMain.Rows
                    If bNull(r.Cells(0).Value, 0, True) Then
                        arSelectedUnits.Add(CType(r.Tag, Unit).UnitID)
                    End If
                Next
                ' An empty selection yields an empty account list, so every held account goes to
                ' arRemoved below.
                If arSelectedUnits.Count > 0 Then
                    arUA = GetUnitAccountIDs(arSelectedUnits)
                Else
                    arUA.Clear()
                End If
                ' Counts accounts, not units: a unit with no current account adds nothing, so 4
                ' checked units with 1 lacking an account shows 3.
                Me.lblUnitCount.Text = arUA.Count
                ' Example: held {10, 11}, new {11, 12}. Here 12 goes to arAdded and leaves
                ' arRemoved; the loop below puts 10 in arRemoved.
                For i As Integer = 0 To arUA.Count - 1
                    If Not arUnitAccounts.Contains(CInt(arUA(i))) Then
                        arAdded.Add(CInt(arUA(i)))
                        arRemoved.Remove(CInt(arUA(i)))
                    End If
                Next
                ' Accounts held before but absent now are removed. A removal from an earlier
                ' selection in the same session stays in the list.
                For i As Integer = 0 To (arUnitAccounts.Count - 1)
                    If Not arUA.Contains(CInt(arUnitAccounts(i))) Then
                        arRemoved.Add(CInt(arUnitAccounts(i)))
                    End If
                Next
                ' The new selection replaces the held list, so the next diff compares against this
                ' selection.
                arUnitAccounts = arUA
                arUnits = arSelectedUnits

                ' The merge dialog is offered only when something was added. It receives every
                ' selected account, not just the new ones, so new owner contacts can be merged
                ' with existing ones.
                If arAdded.Count > 0 Then
                    Dim fMO As New frmMergeOwners(arUA)
                    ' Cleared first, so cancelling the merge dialog drops any grid kept from an
                    ' earlier selection.
                    dgMain = Nothing
                    If fMO.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        dgMain = fMO.dgMain
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Merges the contacts in the merge grid into one. In the grid, each row carries a DataRow Tag
    ''' with ContactID and UnitAccountID, and each field column has check-and-text cells. The chosen
    ''' contact takes the checked values, then the other rows' account links are moved to it and
    ''' their contacts are soft-deleted.
    ''' </summary>
    Private Sub MergeContacts()
        Dim Msg As String = "", SQL As String = ""
        If dgMain.Rows.Count > 0 Then
            ' The merge contact is the row with the most checked cells. GetMergeLink reads one of
            ' its existing links to copy the occupancy flags for the new links.
            Dim cMerge As Contact = GetMergeContact()
            Dim drLow As DataRow = GetMergeLink(cMerge.ContactID)
            Dim somethingChecked As Boolean = False
            ' Each column is handled on its own. When several rows are checked in one column, the
            ' last checked row wins, because each checked cell overwrites the earlier value.
            For Each col As DataGridViewColumn In dgMain.Columns
                ' Reset per column so the blanking decision below sees only this column's checks.
                somethingChecked = False
                For Each row As DataGridViewRow In dgMain.Rows
                    SetContactValue(cMerge, col, row, somethingChecked)
                Next
                If Not somethingChecked Then
                    'reset value to blank if not checked
                    SetContactValueBlank(cMerge, col)
                End If
            Next
            ' If the merged contact does not save, no link or contact is touched, and the owner
            ' save has already happened.
            If Not cMerge.Save(Msg) Then
                MsgBox(Msg, MsgBoxStyle.Exclamation, "Save Error")
                Exit Sub
            End If

            'move links
            For Each row As DataGridViewRow In dgMain.Rows
                ' Both IDs come from the row's DataRow Tag, not from the grid cells.
                Dim contactID As Integer = CType(row.Tag, DataRow)("ContactID")
                Dim uaID As Integer = CType(row.Tag, DataRow)("UnitAccountID")
                ' The merge contact's own row keeps its link unchanged.
                If contactID <> cMerge.ContactID Then
                    ' Soft-deletes the other contact's link to this unit account, recording the
                    ' current user as modifier.
                    SQL = "UPDATE LinkContactToUnitAccount SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1, True) & " WHERE UnitAccountID = " & iNull(uaID, 1, True) & " AND ContactID = " & iNull(contactID, 1, True)
                    DT.Update(SQL, Msg)
                    ' The replacement link is written only when the merge contact already had a
                    ' live link. Without one, the old link is still soft-deleted and the account
                    ' is left with no link to the merge contact.
                    If Not drLow Is Nothing Then
                        ' New link makes the merge contact primary owner of the account. Its
                        ' occupant, renter, primary-occupant and third-party flags come from the
                        ' merge contact's own link row, not from the link being replaced.
                        SQL = "INSERT INTO LinkContactToUnitAccount (UnitAccountID, ContactID, IsPrimary, IsOwner, IsOccupant, IsRenter, IsPrimaryOccupant, Is3rdParty, CreatedBy) VALUES (" & iNull(uaID, 1, True) & ", " & iNull(cMerge.ContactID, 1, True) & ", 1, 1, " & bNull(drLow("IsOccupant"), 1, True) & ", " & bNull(drLow("IsRenter"), 1, True) & ", " & bNull(drLow("IsPrimaryOccupant"), 1, True) & ", " & bNull(drLow("Is3rdParty"), 1, True) & ", " & iNull(gUsr.RefID, 1, True) & ")"
                        DT.Insert(SQL, Msg)
                    End If
                End If
            Next

            'remove the contacts that were merged into the merge contact
            Dim arCIDs As New ArrayList
            ' Only the merge contact's ID is in this list, so every other row's contact is
            ' soft-deleted, once for each row it appears in.
            arCIDs.Add(cMerge.ContactID)
            For Each row As DataGridViewRow In dgMain.Rows
                Dim contactID As Integer = CType(row.Tag, DataRow)("ContactID")
                If Not arCIDs.Contains(contactID) Then
                    SQL = "UPDATE Contacts SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1, True) & " WHERE ContactID = " & iNull(contactID, 1, True)
                    DT.Update(SQL, Msg)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' For each removed account, copies its current primary owner contact into a new contact and
    ''' links that copy as primary owner. It then soft-deletes the old link, so the account stops
    ''' sharing the owner's contact.
    ''' </summary>
    Private Sub RemoveContacts()
        Dim Msg As String = "", SQL As String = ""

        For Each i As Integer In arRemoved
            'create new contact for removed account
            Dim uac As UnitAccountContact = GetUAContactFromUnitAccountID(i)
            ' Accounts with no live primary owner link are skipped.
            If uac Is Nothing Then Continue For
            Dim ua As UnitAccount = GetUnitAccountFromID(i)

            'old link is removed once the new contact and link are saved
            SQL = "UPDATE LinkContactToUnitAccount SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(gUsr.RefID, 1, True) & " WHERE UnitAccountID = " & iNull(i, 1, True) & " AND ContactID = " & iNull(uac.Contact.ContactID, 1, True)

            ' The old ID is lost from here on, which is why the link SQL above is built first.
            uac.Contact.ContactID = 0
            Dim mUAC As New UnitAccountContact With {.Contact = uac.Contact}
            ' If the copied contact fails to save, the account is skipped after a message and its
            ' old link stays in place.
            If Not mUAC.Contact.Save(Msg) Then
                MsgBox(Msg, MsgBoxStyle.Exclamation, "Save Error")
                Continue For
            End If
            mUAC.Is3rdParty = uac.Is3rdParty
            mUAC.IsOccupant = uac.IsOccupant
            ' The new link is always primary owner; the other flags come from the old link.
            mUAC.IsOwner = True
            mUAC.IsPrimary = True
            mUAC.IsPrimaryOccupant = uac.IsPrimaryOccupant
            mUAC.IsRenter = uac.IsRenter
            mUAC.UnitAccount = ua
            ' The old link is soft-deleted only after the new link saves, so a failure here leaves
            ' the account on its old contact.
            If mUAC.Save(Msg) Then
                DT.Update(SQL, Msg)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Loads one unit account by ID; returns Nothing when the query fails or finds no row.
    ''' </summary>
    Private Function GetUnitAccountFromID(ByVal uaID As Object) As UnitAccount
        Dim ret As UnitAccount = Nothing
        Dim ds As New DataSet
        Dim Msg As String = ""
        Dim SQL As String = ""
        SQL = "SELECT * FROM UnitAccounts WHERE UnitAccountID = " & iNull(uaID, 1, True)
        If DT.SelectFill(SQL, "UA", ds, Msg) Then
            For Each r As DataRow In ds.Tables("UA").Rows
                ' Only the first row is used; ID lookup should give at most one.
                ret = New UnitAccount(r, False)
                Exit For
            Next
        End If
        GetUnitAccountFromID = ret
    End Function

    ''' <summary>
    ''' Builds the account's primary owner link with its contact, from the first matching row, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function GetUAContactFromUnitAccountID(ByVal uaID As Integer) As UnitAccountContact
        Dim ret As UnitAccountContact = Nothing
        Dim ds As New DataSet
        Dim Msg As String = ""
        Dim SQL As String = ""
        ' Both the contact and the link must be live, and the link must be both primary and owner.
        SQL = "SELECT c.*, l.* FROM Contacts c INNER JOIN LinkContactToUnitAccount l ON c.ContactID = l.ContactID WHERE c.IsDeleted = 0 AND l.IsDeleted = 0 AND l.UnitAccountID = " & iNull(uaID, 1, True) & " AND l.IsPrimary = 1 AND l.IsOwner = 1"
        If DT.SelectFill(SQL, "UAC", ds, Msg) Then
            For Each r As DataRow In ds.Tables("UAC").Rows
                ret = New UnitAccountContact
                ' The contact is built from the joined row, so its columns come from the Contacts
                ' side of the join.
                ret.Contact = New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), r, False)
                ret.Is3rdParty = bNull(r("Is3rdParty"), 0, True)
                ret.IsOccupant = bNull(r("IsOccupant"), 0, True)
                ret.IsOwner = True
                ret.IsPrimary = True
                ret.IsPrimaryOccupant = bNull(r("IsPrimaryOccupant"), 0, True)
                ret.IsRenter = bNull(r("IsRenter"), 0, True)
                Exit For
            Next
        End If
        GetUAContactFromUnitAccountID = ret
    End Function

    ''' <summary>
    ''' Maps unit account IDs to distinct unit IDs through a stored procedure, one call per account.
    ''' </summary>
    Private Function GetUnits(ByVal arUA As ArrayList) As ArrayList
        Dim ret As New ArrayList
        Dim ds As New DataSet
        Dim Msg As String = ""
        Dim SQL As String = ""
        For Each i As Integer In arUA
            SQL = "EXEC GetUnitIDFromUnitAccountID " & iNull(i, 1, True)
            Dim unitID As Integer = 0
            If DT.SelectScalarInteger(SQL, unitID, Msg) Then
                ' Zero results and failed calls are skipped, and duplicates are dropped: accounts
                ' {5, 6} on the same unit 3 give {3}.
                If unitID > 0 And Not ret.Contains(unitID) Then
                    ret.Add(unitID)
                End If
            End If
        Next
        GetUnits = ret
    End Function

    ''' <summary>
    ''' Maps unit IDs to the current account on each unit, again one stored procedure call per unit.
    ''' </summary>
    Private Function GetUnitAccountIDs(ByVal arU As ArrayList) As ArrayList
        Dim ret As New ArrayList
        Dim Msg As String = ""
        Dim SQL As String = ""
        For Each i As Integer In arU
            SQL = "EXEC GetCurrentUnitAccountIDFromUnitID " & iNull(i, 1, True)
            Dim unitAccountID As Integer = 0
            If DT.SelectScalarInteger(SQL, unitAccountID, Msg) Then
                ' A unit that returns no current account (0) adds nothing, and a repeated account
                ' ID is kept once.
                If unitAccountID > 0 And Not ret.Contains(unitAccountID) Then
                    ret.Add(unitAccountID)
                End If
            End If
        Next
        GetUnitAccountIDs = ret
    End Function

    ''' <summary>
    ''' Chooses and loads the merge contact: the grid row with the most checked check-and-text
    ''' cells.
    ''' </summary>
    Private Function GetMergeContact() As Contact
        Dim ret As Contact = Nothing
        Dim iHighest As Integer = 0, iBest As Integer = 0, iRowIndex As Integer = 0
        ' Example: rows with 3, 5 and 5 checks pick the second row, because only a strictly higher
        ' count replaces the best. If nothing is checked, row 0 is used.
        For Each row As DataGridViewRow In dgMain.Rows
            iHighest = 0
            For Each col As DataGridViewColumn In dgMain.Columns
                If TypeOf row.Cells(col.Index) Is DataGridViewCheckAndTextCell Then
                    If CType(row.Cells(col.Index), DataGridViewCheckAndTextCell).Value Then
                        iHighest += 1
                    End If
                End If
            Next
            If iHighest > iBest Then
                iBest = iHighest
                iRowIndex = row.Index
            End If
        Next
        ' Only the ContactID is taken from the grid; the contact itself is reloaded from the
        ' database.
        Dim contactID As Integer = CType(dgMain.Rows(iRowIndex).Tag, DataRow)("ContactID")
        Dim ds As New DataSet
        Dim Msg As String = ""
        Dim SQL As String = ""
        SQL = "SELECT * FROM Contacts WHERE ContactID = " & iNull(contactID, 1, True)
        If DT.SelectFill(SQL, "C", ds, Msg) Then
            For Each r As DataRow In ds.Tables("C").Rows
                ret = New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), r, False)
                Exit For
            Next
        End If
        GetMergeContact = ret
    End Function

    ''' <summary>
    ''' Returns one live link row of the contact, with no ordering, or Nothing if the contact has
    ''' none.
    ''' </summary>
    Private Function GetMergeLink(ByVal cID As Integer) As DataRow
        Dim ret As DataRow = Nothing
        Dim ds As New DataSet
        Dim Msg As String = ""
        Dim SQL As String = ""
        SQL = "SELECT TOP 1 * FROM LinkContactToUnitAccount WHERE ContactID = " & iNull(cID, 1, True) & " AND IsDeleted = 0"
        If DT.SelectFill(SQL, "L", ds, Msg) Then
            If Not ds.Tables("L") Is Nothing AndAlso ds.Tables("L").Rows.Count > 0 Then
                ret = ds.Tables("L").Rows(0)
            End If
        End If
        GetMergeLink = ret
    End Function

    ''' <summary>
    ''' Copies one checked cell's text into the matching contact field, chosen by column header
    ''' text, and sets somethingChecked. Unchecked cells and other cell types change nothing.
    ''' </summary>
    Private Sub SetContactValue(ByRef c As Contact, ByVal col As DataGridViewColumn, ByVal row As DataGridViewRow, ByRef somethingChecked As Boolean)
        If TypeOf row.Cells(col.Index) Is DataGridViewCheckAndTextCell Then
            If CType(row.Cells(col.Index), DataGridViewCheckAndTextCell).Value Then
                Dim colName As String = col.HeaderText
                Dim colVal As String = CType(row.Cells(col.Index), DataGridViewCheckAndTextCell).Text
                ' Set before the header match, so a checked column with an unknown header still
                ' counts as checked and is not blanked.
                somethingChecked = True
                Select Case colName
                    Case "DisplayName"
                        c.DisplayName = colVal
                    Case "Title 1"
                        c.Title1 = colVal
                    Case "First Name 1"
                        c.FirstName1 = colVal
                    Case "MI 1"
                        c.MiddleInitial1 = colVal
                    Case "Last Name 1"
                        c.LastName1 = colVal
                    Case "Suffix 1"
                        c.Suffix1 = colVal
                    Case "Title 2"
                        c.Title2 = colVal
                    Case "First Name 2"
                        c.FirstName2 = colVal
                    Case "MI 2"
                        c.MiddleInitial2 = colVal
                    Case "Last Name 2"
                        c.LastName2 = colVal
                    Case "Suffix 2"
                        c.Suffix2 = colVal
                    Case "Entity"
                        c.Entity = colVal
                    Case "Address1"
                        c.Address1 = colVal
                    Case "Address2"
                        c.Address2 = colVal
                    Case "City"
                        c.City = colVal
                    Case "State"
                        c.State = colVal
                    Case "Zip Code"
                        c.ZipCode = colVal
                    Case "Country"
                        c.Country = colVal
                    Case "Home Phone"
                        ' Phone columns update the first existing phone of that type. A new phone
                        ' is added only when none exists and the text is not empty, so a checked
                        ' empty value can clear a phone but never creates one.
                        Dim prevHome As Boolean = False
                        For Each ph As Phone In c.Phones
                            If ph.PhoneTypeName = "Home" Then
                                ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                                ph.State = ObjectStates.Edited
                                prevHome = True
                                Exit For
                            End If
                        Next
                        If Not prevHome And colVal <> "" Then
                            Dim ph As New Phone
                            ph.RefType = ObjectTypes.Contact
                            ph.RefID = c.ContactID
                            GetPhoneTypeID("Home", ph.PhoneType, ph.PhoneTypeName)
                            ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                            ph.State = ObjectStates.Edited
                            c.Phones.Add(ph)
                        End If
                    Case "Work Phone"
                        Dim prevWork As Boolean = False
                        For Each ph As Phone In c.Phones
                            If ph.PhoneTypeName = "Work" Then
                                ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                                ph.State = ObjectStates.Edited
                                prevWork = True
                                Exit For
                            End If
                        Next
                        If Not prevWork And colVal <> "" Then
                            Dim ph As New Phone
                            ph.RefType = ObjectTypes.Contact
                            ph.RefID = c.ContactID
                            GetPhoneTypeID("Work", ph.PhoneType, ph.PhoneTypeName)
                            ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                            ph.State = ObjectStates.Edited
                            c.Phones.Add(ph)
                        End If
                    Case "Cell Phone"
                        Dim prevCell As Boolean = False
                        For Each ph As Phone In c.Phones
                            ' The first cell phone is matched by NameOption FirstName1, and the
                            ' second column by FirstName2, so each cell phone column edits only
                            ' its own entry.
                            If ph.PhoneTypeName = "Cell" And ph.NameOption = NameOptions.FirstName1 Then
                                ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                                ph.State = ObjectStates.Edited
                                prevCell = True
                                Exit For
                            End If
                        Next
                        If Not prevCell And colVal <> "" Then
                            Dim ph As New Phone
                            ph.RefType = ObjectTypes.Contact
                            ph.RefID = c.ContactID
                            GetPhoneTypeID("Cell", ph.PhoneType, ph.PhoneTypeName)
                            ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                            ph.State = ObjectStates.Edited
                            c.Phones.Add(ph)
                        End If
                    Case "Cell Phone 2"
                        Dim prevCell As Boolean = False
                        For Each ph As Phone In c.Phones
                            If ph.PhoneTypeName = "Cell" And ph.NameOption = NameOptions.FirstName2 Then
                                ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                                ph.State = ObjectStates.Edited
                                prevCell = True
                                Exit For
                            End If
                        Next
                        If Not prevCell And colVal <> "" Then
                            Dim ph As New Phone
                            ph.RefType = ObjectTypes.Contact
                            ph.RefID = c.ContactID
                            GetPhoneTypeID("Cell", ph.PhoneType, ph.PhoneTypeName)
                            ' Only the second cell phone sets its NameOption when created.
                            ph.NameOption = NameOptions.FirstName2
                            ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                            ph.State = ObjectStates.Edited
                            c.Phones.Add(ph)
                        End If
                    Case "Other Phone"
                        Dim prevOther As Boolean = False
                        For Each ph As Phone In c.Phones
                            If ph.PhoneTypeName = "Other" Then
                                ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                                ph.State = ObjectStates.Edited
                                prevOther = True
                                Exit For
                            End If
                        Next
                        If Not prevOther And colVal <> "" Then
                            Dim ph As New Phone
                            ph.RefType = ObjectTypes.Contact
                            ph.RefID = c.ContactID
                            GetPhoneTypeID("Other", ph.PhoneType, ph.PhoneTypeName)
                            ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                            ph.State = ObjectStates.Edited
                            c.Phones.Add(ph)
                        End If
                    Case "Email 1"
                        Dim prevEmail As Boolean = False
                        For Each em As EmailAddress In c.EmailAddresses
                            If em.NameOption = NameOptions.FirstName1 Then
                                em.Email = colVal
                                em.State = ObjectStates.Edited
                                prevEmail = True
                                Exit For
                            End If
                        Next
                        ' Emails are matched only by NameOption, not by type. New ones are
                        ' Personal and marked Added, while new phones above are marked Edited.
                        If Not prevEmail And colVal <> "" Then
                            Dim em As New EmailAddress
                            em.RefType = ObjectTypes.Contact
                            em.RefID = c.ContactID
                            em.EmailType = EmailTypes.Personal
                            em.Email = colVal
                            em.NameOption = NameOptions.FirstName1
                            em.State = ObjectStates.Added
                            c.EmailAddresses.Add(em)
                        End If
                    Case "Email 2"
                        Dim prevEmail As Boolean = False
                        For Each em As EmailAddress In c.EmailAddresses
                            If em.NameOption = NameOptions.FirstName2 Then
                                em.Email = colVal
                                em.State = ObjectStates.Edited
                                prevEmail = True
                                Exit For
                            End If
                        Next
                        If Not prevEmail And colVal <> "" Then
                            Dim em As New EmailAddress
                            em.RefType = ObjectTypes.Contact
                            em.RefID = c.ContactID
                            em.EmailType = EmailTypes.Personal
                            em.Email = colVal
                            em.NameOption = NameOptions.FirstName2
                            em.State = ObjectStates.Added
                            c.EmailAddresses.Add(em)
                        End If
                    Case "In Care Of"
                        c.InCareOf = colVal
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the field for a column where no row was checked. It uses the same header texts as
    ''' SetContactValue, and both must change together when a column is added.
    ''' </summary>
    Private Sub SetContactValueBlank(ByRef c As Contact, ByRef col As DataGridViewColumn)
        Dim colName As String = col.HeaderText
        Dim colVal As String = ""
        ' Phones and emails are only cleared if they already exist; nothing is added for a blank.
        Select Case colName
            Case "DisplayName"
                c.DisplayName = colVal
            Case "Title 1"
                c.Title1 = colVal
            Case "First Name 1"
                c.FirstName1 = colVal
            Case "MI 1"
                c.MiddleInitial1 = colVal
            Case "Last Name 1"
                c.LastName1 = colVal
            Case "Suffix 1"
                c.Suffix1 = colVal
            Case "Title 2"
                c.Title2 = colVal
            Case "First Name 2"
                c.FirstName2 = colVal
            Case "MI 2"
                c.MiddleInitial2 = colVal
            Case "Last Name 2"
                c.LastName2 = colVal
            Case "Suffix 2"
                c.Suffix2 = colVal
            Case "Entity"
                c.Entity = colVal
            Case "Address1"
                c.Address1 = colVal
            Case "Address2"
                c.Address2 = colVal
            Case "City"
                c.City = colVal
            Case "State"
                c.State = colVal
            Case "Zip Code"
                c.ZipCode = colVal
            Case "Country"
                c.Country = colVal
            Case "Home Phone"
                ' Clearing runs the empty string through ParsePhoneNumber, just as a checked empty
                ' cell does.
                For Each ph As Phone In c.Phones
                    If ph.PhoneTypeName = "Home" Then
                        ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                        ph.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Work Phone"
                For Each ph As Phone In c.Phones
                    If ph.PhoneTypeName = "Work" Then
                        ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                        ph.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Cell Phone"
                For Each ph As Phone In c.Phones
                    If ph.PhoneTypeName = "Cell" And ph.NameOption = NameOptions.FirstName1 Then
                        ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                        ph.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Cell Phone 2"
                For Each ph As Phone In c.Phones
                    If ph.PhoneTypeName = "Cell" And ph.NameOption = NameOptions.FirstName2 Then
                        ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                        ph.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Other Phone"
                For Each ph As Phone In c.Phones
                    If ph.PhoneTypeName = "Other" Then
                        ParsePhoneNumber(colVal, ph.AreaCode, ph.Number, ph.Extension)
                        ph.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Email 1"
                For Each em As EmailAddress In c.EmailAddresses
                    If em.NameOption = NameOptions.FirstName1 Then
                        em.Email = colVal
                        em.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "Email 2"
                For Each em As EmailAddress In c.EmailAddresses
                    If em.NameOption = NameOptions.FirstName2 Then
                        em.Email = colVal
                        em.State = ObjectStates.Edited
                        Exit For
                    End If
                Next
            Case "In Care Of"
                c.InCareOf = colVal
        End Select
    End Sub

    ''' <summary>
    ''' Paints the themed gradient over the whole client area on each paint.
    ''' </summary>
    Private Sub frmMUO_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
