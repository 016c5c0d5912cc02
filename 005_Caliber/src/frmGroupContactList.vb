Imports DataCore.Core
Imports Common_Objects
Imports SharedObjects.Globals
Imports AlmeVo.xNullFunctions
Imports System.Reflection
Imports LoggingService

''' <summary>
''' Lists the contacts of the current group and selects every contact of one unit. A row click sets
''' gCore.CurrentUnit and raises UnitSelected; the parent calls SelectUnit to push its own unit
''' choice in here.
''' </summary>
Public Class frmGroupContactList

    Public Event UnitSelected() 'tell the parent form the a new unit has been selected

    Public IsLoading As Boolean = False 'flag to show if form is loading records
    Dim bReadOnly As Boolean = False 'readonly permissions

    ''' <summary>
    ''' Starts at 0, so the first LoadContacts call loads for any group whose ID is not 0. After
    ''' that it loads only when the group ID differs from this value.
    ''' </summary>
    Dim mCurGroupID As Integer = 0 'keep track of the group the contacts were loaded for
    Dim mbSelectingFromUnitList As Boolean = False

    'Holds the contacts for the currently selected unit
    Dim mContactSource As DataTable
    ''' <summary>
    ''' Unit ID taken from the row the user last clicked. It is read from the source row kept in the
    ''' Tag column.
    ''' </summary>
    Dim mUserSelectedUnitID As Integer = 0

    'Tells us if we need to tell the client dashboard to select a different unit
    Dim mDontCatchSelectionEvent As Boolean = False
    ''' <summary>
    ''' The unit ID that SelectItemsFromUnitList matches against. Set it before each call.
    ''' </summary>
    Dim mIncomingUnitID As Integer = 0

    ''' <summary>
    ''' FocusedRowChanged acts only while this is True and resets it on entry, so one click handles
    ''' at most one focus change.
    ''' </summary>
    Private bClickedItem As Boolean = False 'variable to tell us the user has clicked a row

    Private mClearCount As Integer = 0 'variable to determine if we should call dgMain.ClearSelection
    ''' <summary>
    ''' Row handle of the last cell click.
    ''' </summary>
    Private mbLastClickedRow As Integer = 0

    Public Sub LoadForm()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            LoadContacts()
            LoadPermissions()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub LoadPermissions()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            ' True when the user lacks the "Manage Group Contacts" role property.
            bReadOnly = Not gUsr.CheckRoleProperty("Manage Group Contacts")
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Public Sub SelectUnit(bFromUnitList As Boolean)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {bFromUnitList}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            ' Exit Sub inside the Try still runs the Finally, so the call is timed even when there
            ' is no current unit.
            If gCore.CurrentUnit Is Nothing Then Exit Sub
            mbSelectingFromUnitList = bFromUnitList
            ' Taken from gCore.CurrentUnit because SelectItemsFromUnitList compares against this
            ' field, not against its own argument.
            mIncomingUnitID = gCore.CurrentUnit.UnitID
            SelectItemsFromUnitList()

            mbSelectingFromUnitList = False
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub dgMain_Paint(sender As Object, e As PaintEventArgs) Handles dgMain.Paint
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            If IsLoading = True Then
                ' Drawn only while IsLoading is True. The grid is emptied during a load, so the
                ' text is shown over the blank grid.
                Using fLoading As New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                    e.Graphics.DrawString("Loading Contact List.  Please wait...", fLoading, Brushes.DarkBlue, 4, 21)
                End Using
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    'Load the contacts for the current group
    Private Sub LoadContacts()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'See if user is changing groups
            If mCurGroupID <> gCore.CurrentGroup.ID Then

                'create the objects
                Dim ds As New DataSet
                Dim strErr As String = ""
                Dim strSQL As String = ""

                'indicate that load has begun
                IsLoading = True

                'empty the grid
                dgMain.DataSource = Nothing
                ' Pumps pending messages so the emptied grid repaints with IsLoading True, showing
                ' the loading text before the query blocks the UI thread.
                Application.DoEvents()

                'save the group id to know what contacts we have loaded
                mCurGroupID = gCore.CurrentGroup.ID

                'get command
                strSQL = "EXEC LoadContactListForGroup " & iNull(gCore.CurrentGroup.ID, 1, True) & ", " & bNull(tsbShowFamilyMembers.Checked, 1, True)

                'load the data
                If Not DT.SelectFill(strSQL, "Con", ds, strErr) Then
                    'forget the group so the next call loads it again
                    mCurGroupID = 0
                    IsLoading = False
                    MsgBox(strErr, MsgBoxStyle.Exclamation, "Contact List")
                    Exit Sub
                End If

                'create the datatable 
                mContactSource = New DataTable
                'setup column headers
                mContactSource.Columns.Add("First Name", GetType(String))
                mContactSource.Columns.Add("Last Name", GetType(String))
                mContactSource.Columns.Add("Address", GetType(String))
                mContactSource.Columns.Add("Phone", GetType(String))
                mContactSource.Columns.Add("Email", GetType(String))
                mContactSource.Columns.Add("Type", GetType(String))
                ' Typed Object so it can hold the whole source DataRow.
                mContactSource.Columns.Add("Tag", GetType(Object))

                'fill the contact datatable
                Dim strist As String = ""
                Dim drs() As DataRow = ds.Tables("Con").Select("", strist)
                For Each ddr As DataRow In drs

                    'create a new row
                    Dim newrow As DataRow = mContactSource.NewRow

                    'put in data
                    newrow.Item("First Name") = ddr.Item("FirstName")
                    newrow.Item("Last Name") = ddr.Item("LastName")
                    newrow.Item("Address") = ddr.Item("Address1")
                    newrow.Item("Phone") = ddr.Item("PrimaryPhone")
                    newrow.Item("Email") = ddr.Item("FirstEmail")
                    newrow.Item("Type") = ddr.Item("Type")
                    ' The unit selection, the row clicks and both context-menu items read UnitID
                    ' from this row, so the procedure's result must include a UnitID column.
                    newrow.Item("Tag") = ddr 'put the whole datarow into tag in case user wants to select from the list

                    'add the row to the datatable
                    mContactSource.Rows.Add(newrow)
                Next


                'set the data into the grid
                dgMain.DataSource = mContactSource
                'loop through the columns and hide tag column.
                For Each gridcol As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                    ' Columns generated from the table are named "col" plus the field name, so
                    ' this matches the Tag column.
                    If gridcol.Name = "colTag" Then
                        gridcol.Visible = False
                        ' Also kept out of the customization form, so the user cannot bring the
                        ' column back.
                        gridcol.OptionsColumn.ShowInCustomizationForm = False
                    End If
                Next
                dgMain.SetProperties(True, gvMain, True, False)
                ' Nothing is selected after a load until SelectUnit or a click selects a unit.
                gvMain.ClearSelection()

                'indicate the load is complete
                IsLoading = False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub tsbShowFamilyMembers_Click(sender As Object, e As EventArgs) Handles tsbShowFamilyMembers.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            tsbShowFamilyMembers.Checked = Not tsbShowFamilyMembers.Checked 'toggle "show family members" button
            mCurGroupID = 0 'the same group is loaded again
            LoadContacts()  'reload the contacts

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    'For a given UnitID, find all the rows in the datagrid with that ID and select them
    Private Sub SelectItemsFromUnitList()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'NOTE: if a user selects more than one unit in the unit list, then don't catch the selection event
            mDontCatchSelectionEvent = True
            gvMain.ClearSelection()
            ' Must be on before the loop, or each SelectRow would replace the previous one and
            ' only one contact of the unit would stay selected.
            gvMain.OptionsSelection.MultiSelect = True
            Application.DoEvents()
            Dim bAtLeastOneFound As Boolean = False
            ' i indexes mContactSource. GetRowHandle maps that data-source index to the grid's row
            ' handle, so matching rows are found even after the user sorts the grid.
            For i As Integer = 0 To mContactSource.Rows.Count - 1
                'the tag holds the whole datarow; compare its unit id to the incoming unitid
                If iNull(CType(mContactSource.Rows(i)("Tag"), DataRow)("UnitID"), 0, True) = mIncomingUnitID Then
                    If bAtLeastOneFound = False Then
                        bAtLeastOneFound = True
                        ' Only the first match is scrolled into view. Later matches are just added
                        ' to the selection.
                        gvMain.MakeRowVisible(gvMain.GetRowHandle(i))
                        gvMain.SelectRow(gvMain.GetRowHandle(i))
                    Else
                        gvMain.SelectRow(gvMain.GetRowHandle(i))
                    End If
                End If
            Next i
            mDontCatchSelectionEvent = False 'ok if the selection event is caught

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub SelectOtherContacts()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'do not catch the selection event.
            mDontCatchSelectionEvent = True
            gvMain.ClearSelection()

            gvMain.OptionsSelection.MultiSelect = True
            Application.DoEvents()

            'get object for the unit id
            gCore.CurrentUnit = DirectCast(gCore.GetObjectFromID(MainObjectTypes.Unit, mUserSelectedUnitID), Unit)

            'Use mUserSelectedUnitID
            RaiseEvent UnitSelected()   'tell the parent form that a new unit has been selected

            ' Copied after the event so SelectItemsFromUnitList selects every contact of the
            ' clicked unit, not only the clicked row.
            mIncomingUnitID = mUserSelectedUnitID
            SelectItemsFromUnitList()   'select the items

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub


    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub gvMain_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'If the selection event is caught, then make a copy of currentrow to the UserSelectedUnitID variable.
            'This variable is 'remembering', in case the user double clicks on a row, and we have to tell the application
            'that that particular unitid was clicked on.  Since the user can also select more than one row, 
            'we need to see if a user double clicked on ONLY one row and not somewhere else in the datagrid. Otherwise we won't know what
            'row they double clicked.
            'The current row keeps changing as a user clicks on different rows.  So we must use another variable to keep track of the row the
            'user double clicks on 

            If mDontCatchSelectionEvent = True Then Exit Sub 'don't catch it, we know about this one
            If bClickedItem = True Then 'otherwise, user must have clicked an item
                bClickedItem = False
                If gvMain.SelectedRowsCount > 0 Then
                    ' Read only when a row is selected. Otherwise the unit ID from the previous
                    ' click is kept.
                    mUserSelectedUnitID = iNull(CType(gvMain.GetDataRow(e.FocusedRowHandle)("Tag"), DataRow)("UnitID"), 0, True)
                End If
                Application.DoEvents()
                SelectOtherContacts()
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles gvMain.SelectionChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub NewViolationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewViolationToolStripMenuItem.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            If gvMain.SelectedRowsCount > 0 Then

                Dim dr As System.Data.DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)
                ' Returns without opening a form when no data row is focused.
                If dr Is Nothing Then Exit Sub

                'item.tag is a datarow
                'dim relatedunitid as integer is holding the relatedUnitID in item.tag
                Dim relatedunitid As Integer = iNull(CType(dr("Tag"), DataRow)("UnitID"), 0, True)

                'create a unit
                Dim unit As Common_Objects.Unit = Nothing
                'create violation
                Dim f As New frmViolation
                If relatedunitid > 0 Then
                    'associated with a unit    
                    unit = New Common_Objects.Unit(relatedunitid)
                End If

                f.Unit = unit
                Dim acct As UnitAccount = GetUnitAccountFromUnitID(relatedunitid) 'get account id from relatedunitid
                If acct IsNot Nothing Then f.UnitAccountID = acct.ID
                f.Group = gCore.CurrentGroup
                f.Client = gCore.CurrentClient
                ' Modeless, so the handler returns at once and several violation forms can be
                ' open.
                f.Show()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub
    Private Sub GetRowTag()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub NewMaintenanceIssueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMaintenanceIssueToolStripMenuItem.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            ' There is no selected-row check here. The Opening handler keeps this item disabled
            ' unless a row is selected.
            Dim dr As System.Data.DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)
            If dr Is Nothing Then Exit Sub

            'item.tag is a datarow
            'dim relatedunitid as integer is holding the relatedUnitID in item.tag
            Dim relatedunitid As Integer = iNull(CType(dr("Tag"), DataRow)("UnitID"), 0, True)

            'dim a unit
            Dim unit As Common_Objects.Unit = Nothing
            Dim p As New frmProblem
            If relatedunitid > 0 Then
                'associated with a unit    
                unit = New Common_Objects.Unit(relatedunitid)
            End If
            p.Unit = unit
            p.CommonArea = Nothing
            p.AdhocPoint = New Point
            p.Group = gCore.CurrentGroup
            p.Client = gCore.CurrentClient
            ' Modal: the handler waits here until the problem form closes.
            p.ShowDialog()
            p.Dispose()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Function GetUnitAccountFromUnitID(unitID As Integer) As UnitAccount
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {unitID}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim unitAcct As UnitAccount = Nothing 'we will retrieve a unit account

            'create objects
            Dim ds As New DataSet
            Dim strError As String = ""
            Dim strSQL As String = ""

            'get procedure
            strSQL = "EXEC GetUnitAccountFromUnitID " & iNull(unitID, 1, True)
            'load the accounts that have the unitid (should only be one)
            Caliber.Globals.DT.SelectFill(strSQL, "UA", ds, strError)
            If Not String.IsNullOrEmpty(strError) Then Throw New Exception(strError)

            'look through account(s) associated with unit (even though there is normally always one)
            For Each dr As System.Data.DataRow In ds.Tables("UA").Rows
                ' Only the first returned row is used. The result is Nothing when the unit has no
                ' account row.
                unitAcct = New UnitAccount(dr, False)
                Exit For
            Next

            Return unitAcct

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Function

    Private Sub CloseMenuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseMenuToolStripMenuItem.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

            'Enables the ability to create a new violation or maint/cleaning problem
            'for some units without any common areas.
            NewViolationToolStripMenuItem.Enabled = False
            NewMaintenanceIssueToolStripMenuItem.Enabled = False
            NewMaintenanceIssueToolStripMenuItem.Text = "New Maintenance Issue"

            If gvMain.SelectedRowsCount > 0 Then

                'User has selected a row in the datagrid. Now see if we can add a new violation or maint/cleaning.

                NewViolationToolStripMenuItem.Enabled = True

                ' The maintenance item needs a selected row, a client that tracks unit maintenance
                ' and the "Manage Maintenance Problems" role property. The violation item needs
                ' only a selected row.
                If gCore.CurrentClient.TrackUnitMaintenance = True Then

                    'Client is tracking maint/cleaning issues.
                    NewMaintenanceIssueToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Manage Maintenance Problems")
                End If

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'declarations
            Dim lngClientID As Integer = 0
            If gCore.CurrentUnit IsNot Nothing Then
                ' Stays 0 when there is no current unit.
                lngClientID = gCore.CurrentUnit.ClientID
            End If

            'build report
            Dim r As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgMain, "Contact List", "", CaliberData.ModuleScope.Unit, lngClientID)

            'run the report
            Dim strErrMsg As String = ""
            If r.RunReport(strErrMsg) Then
                ReportGenUtility.Functions.ShowReportViewer(r, False)
            Else
                MessageBox.Show(strErrMsg, "Contact List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub gvMain_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvMain.RowCellClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try
            'get the unitid for the particular row.
            mUserSelectedUnitID = iNull(CType(gvMain.GetDataRow(e.RowHandle)("Tag"), DataRow)("UnitID"), 0, True) 'item.tag holds the entire datarow
            ' Selection is cleared before the unit's rows are selected, so the rows of the
            ' previous unit do not stay selected.
            gvMain.ClearSelection()

            gvMain.OptionsSelection.MultiSelect = True
            Application.DoEvents()

            'get object for the unit id
            gCore.CurrentUnit = DirectCast(gCore.GetObjectFromID(MainObjectTypes.Unit, mUserSelectedUnitID), Unit)

            'We need to make sure that if the user selects multiple rows, don't fire the 
            'selection changed event
            RaiseEvent UnitSelected()   'tell the parent form that a new unit has been selected
            ' Must be set before SelectItemsFromUnitList, which matches rows against this field.
            mIncomingUnitID = mUserSelectedUnitID
            SelectItemsFromUnitList()   'select the items
            ' Both flags are reset after the code has selected the rows, so the next user click is
            ' treated as a new choice.
            bClickedItem = False
            mDontCatchSelectionEvent = False
            mbLastClickedRow = e.RowHandle

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub

    Private Sub gvMain_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvMain.RowClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Account Dashboard.Group Contacts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Account Dashboard.Group Contacts")
        End Try
    End Sub
End Class
