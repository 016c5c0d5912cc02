' Shows fact sheet items for one dashboard item and lets the user edit item values, set their own
' display preferences and, for the current client, manage which fields appear. LoadFactSheet fills
' fsiList from a stored procedure and binds that one list to the fact sheet, preferences and
' client settings grids, so a flag changed through one grid is seen by the others. The checkbox
' handlers flip a flag on the focused item, write it to a user or client preference table with an
' update-then-insert, and raise DisplayOnDashboardChange so listeners can follow. Add, restore and
' link actions save or pick an item, call UpdateDisplayOrder, then reload and focus that item by
' ID.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Common_Objects
Imports CommonClasses.DBFlagConstants
Imports AlmeVo
Imports SharedObjects

Public Class frmFactSheet
    ''' <summary>
    ''' Dashboard level sent to LoadFactSheetItems; ParentCompany also hides client-level controls
    ''' in the constructor.
    ''' </summary>
    Private curDashboard As Enums.Dashboards
    ''' <summary>
    ''' Item whose fact sheet is loaded; passed to LoadFactSheetItems with the dashboard and user.
    ''' </summary>
    Private mCurItemID As Integer = 0
    ''' <summary>
    ''' Client whose rows in FactSheetItemClientPreferences are written by the client settings
    ''' checkboxes, and the client a new custom field type is created for.
    ''' </summary>
    Private mCurClientID As Integer = 0
    Private bIsFirst As Boolean = True
    Private bAllowEdit As Boolean = False
    Private arFSI As New ArrayList
    ''' <summary>
    ''' The one list bound to all three grids; CustomRowFilter indexes it by source row, so it must
    ''' stay the bound list of gvFactSheet.
    ''' </summary>
    Private fsiList As List(Of Common_objects.FactSheetItem)

    ''' <summary>
    ''' Raised when an item's dashboard visibility changes for this user, with the new state; the
    ''' preference handlers and the client Dashboard and Show toggles raise it.
    ''' </summary>
    Public Event DisplayOnDashboardChange(fsi As Common_objects.FactSheetItem, bShow As Boolean)

    ''' <summary>
    ''' The title becomes the window caption with " - Fact Sheet" added; the first tab is selected
    ''' so the form always opens on it.
    ''' </summary>
    Public Sub New(dashboard As Enums.Dashboards, id As Integer, clientID As Integer, title As String, bEdit As Boolean)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        curDashboard = dashboard
        mCurItemID = id
        mCurClientID = clientID
        bAllowEdit = bEdit


        Me.Text = title & " - Fact Sheet"
        tabMain.SelectedTabPageIndex = 0

        ' At the parent company level the client-level toolbars, columns and the whole client
        ' settings tab are hidden.
        If curDashboard = Enums.Dashboards.ParentCompany Then
            Me.StandaloneBarDockControl1.Visible = False
            Me.StandaloneBarDockControl2.Visible = False
            Me.colPShowOnFS.Visible = False
            Me.colPPrintOnFS.Visible = False
            Me.colSMobile.Visible = False
            Me.colSAPI.Visible = False
            Me.tabMain.TabPages.Remove(tpClientSettings)
        End If
    End Sub


    Private Sub frmFactSheet_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Users without the "Manage Fact Sheets" role also lose the client settings tab; this runs
        ' before LoadFactSheet so its tab check sees the removal.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Fact Sheets") Then
            Me.tabMain.TabPages.Remove(tpClientSettings)
        End If
        Call LoadFactSheet()
    End Sub
    ''' <summary>
    ''' Reloads all items and rebinds the grids; a nonzero id moves focus to the item with that ID
    ''' in the client settings grid.
    ''' </summary>
    Private Sub LoadFactSheet(Optional id As Integer = 0)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim foundRow As Integer = 0

        ' Unbinding first means no grid keeps rows of the old list while fsiList is replaced,
        ' since CustomRowFilter reads fsiList by source row index.
        gcFactSheet.DataSource = Nothing
        fsiList = New List(Of FactSheetItem)
        ' The dashboard, item ID and current user's RefID are passed as procedure arguments, so
        ' the items and their per-user flags come back in one result set.
        Dim sSQL As String = "EXEC LoadFactSheetItems " &
                                                    iNull(curDashboard) & ", " &
                                                    iNull(mCurItemID) & ", " &
                                                    iNull(gUsr.RefID)
        ' If the fill fails the list stays empty and every grid binds to an empty list, showing "0
        ' fact sheet items".
        If (Globals.DT.SelectFill(sSQL, "FS", ds, eMsg)) Then
            For Each row As DataRow In ds.Tables("FS").Rows
                Dim f As New Common_objects.FactSheetItem(row)
                ' foundRow is the index the matching item will have once added; if no item has
                ' that ID it stays 0 and the first row is focused.
                If f.ID = id Then
                    foundRow = fsiList.Count
                End If
                fsiList.Add(f)
            Next


        End If
        gcFactSheet.DataSource = fsiList
        Me.gvFactSheet.BestFitColumns()

        gcPreferences.DataSource = fsiList
        Me.gvPreferences.BestFitColumns()

        ' The client settings grid is only bound while its tab is present, which the constructor
        ' and Load can remove.
        If tabMain.TabPages.Contains(Me.tpClientSettings) Then
            Me.gcClientSettings.DataSource = fsiList
            Me.gvClientSettings.BestFitColumns()
        End If

        ' After an add, restore, link or remove the requested item is focused; otherwise the edit
        ' button is re-evaluated for whatever row the fact sheet grid has focused.
        If id <> 0 Then
            Me.gvClientSettings.FocusedRowHandle = foundRow
        ElseIf Me.gvFactSheet.FocusedRowHandle >= 0 Then
            FocusedRowChanged(Me.gvFactSheet.FocusedRowHandle)
        End If
        ' Example: 1 item gives "1 fact sheet item", 3 give "3 fact sheet items".
        sbMain.Caption = CStr(fsiList.Count) & " fact sheet item" & IIf(fsiList.Count = 1, "", "s")
    End Sub
    ''' <summary>
    ''' Runs LoadDefaultsForThisClient once for every client in gCore.Clients.
    ''' </summary>
    Private Sub LoadDefaultsForAllClients()
        For Each c As Common_Objects.Client In gCore.Clients
            Call LoadDefaultsForThisClient(c.ClientID)
        Next
    End Sub
    Private Sub LoadDefaultsForThisClient(cID As Integer)
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        Dim params As List(Of OleDbParameter) = Nothing

        ' The procedure gets only the client ID; any error text goes into eMsg.
        sSQL = "EXEC LoadDefaultFactSheetItemsForClient " & iNull(cID)
        Call Globals.DT.ExecuteSQL(sSQL, eMsg)
    End Sub
    Private Sub dgSettings_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs)


    End Sub
    ''' <summary>
    ''' Creates a new custom field type through frmCustomField and a fact sheet item for it, inserts
    ''' it below the focused client settings row, then reloads with focus on it.
    ''' </summary>
    Private Sub tsbAddField_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAddField.ItemClick
        Dim eMsg As String = ""
        Dim customFieldType As CFType = New CFType(mCurClientID)
        Dim cfForm As frmCustomField = Nothing
        Dim dashboard = Enums.Dashboards.DailyOps
        ' Example: a focused row handle of 3 places the new item at position 4; with no focused
        ' row the handle is negative and the position becomes 0.
        Dim displayOrder As Integer = Math.Max(0, gvClientSettings.FocusedRowHandle + 1)
        Dim result As Boolean = False
        Dim id As Integer

        cfForm = New frmCustomField(customFieldType, Enums.ObjectTypes.Client)
        dashboard = Enums.Dashboards.DailyOps

        If cfForm IsNot Nothing Then
            Try
                If cfForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    customFieldType = cfForm.CustomDataField
                    Dim okToSave As Boolean = True
                    ' A duplicate name only warns; choosing Cancel leaves okToSave False and
                    ' nothing is saved.
                    If (Not IsValidated(customFieldType.CFDisplayName1)) Then
                        okToSave = (MsgBox("This field name is already in use.  Click 'OK' to continue anyway.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Duplicate Field Name") = MsgBoxResult.Ok)
                    End If
                    If okToSave Then
                        customFieldType.ClientID = 0 'all clients
                        customFieldType.ShowAsFactSheetItem = True
                        If customFieldType.Save(eMsg) Then
                            ' The new item is created with every channel flag set (mobile, API,
                            ' dashboard) and as editable, at the DailyOps level whatever dashboard
                            ' this form shows.
                            Dim fieldItem As Common_Objects.FactSheetItem = New Common_Objects.FactSheetItem() With {.Field = customFieldType.CFDisplayName1,
                                                                                                                      .DashboardLevel = dashboard,
                                                                                                                      .Mobile = True,
                                                                                                                      .API = True,
                                                                                                                      .Dashboard = True,
                                                                                                                      .Edit = True,
                                                                                                                      .Editable = True,
                                                                                                                      .CFTypeID = customFieldType.CFTypeID,
                                                                                                                      .DisplayOrder = displayOrder}
                            ' The item's ID is read after Save so the reorder and the reload can
                            ' find it.
                            result = fieldItem.Save(eMsg)
                            id = fieldItem.ID
                            If Not result Then
                                MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                            End If
                        Else
                            MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            End Try
        End If
        ' Reordering and reloading happen only when the fact sheet item itself was saved.
        If result Then
            If UpdateDisplayOrder(id, displayOrder, dashboard, 1, eMsg) Then
                LoadFactSheet(id)
            Else
                MessageBox.Show($"An error occurred while reordering the display order of factsheet items. The error was: {eMsg}", "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls UpdateFactSheetItemDisplayOrder with the item, its target position, dashboard level,
    ''' an increment and the current user; returns the procedure's success and passes back its error
    ''' text through eMsg. Every caller in this form passes an increment of 1.
    ''' </summary>
    Private Function UpdateDisplayOrder(id As Integer, displayorder As Integer, dashboardlevel As Integer, increment As Integer, ByRef eMsg As String) As Boolean
        Dim params = New List(Of OleDbParameter) From {
                    BuildParam(OleDbType.Integer, id, "@ID"),
                    BuildParam(OleDbType.Integer, displayorder, "@DisplayOrder"),
                    BuildParam(OleDbType.Integer, dashboardlevel, "@DashboardLevel"),
                    BuildParam(OleDbType.Integer, increment, "@Increment"),
                    BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID")
                }.ToArray

        Return Globals.DT.ExecuteSP("UpdateFactSheetItemDisplayOrder", params, eMsg)

    End Function

    ''' <summary>
    ''' Returns False when any bound client settings item already has this field name; the
    ''' comparison is case-sensitive, so "Notes" and "notes" are not duplicates.
    ''' </summary>
    Private Function IsValidated(field As String) As Boolean
        For Each row As Common_Objects.FactSheetItem In CType(Me.gcClientSettings.DataSource, List(Of FactSheetItem))
            If String.Compare(row.Field, field, False) = 0 Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Removes the focused client settings item after confirmation and reloads with a neighbouring
    ''' row focused.
    ''' </summary>
    Private Sub tsbRemoveField_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRemoveField.ItemClick
        Dim currRow As Common_Objects.FactSheetItem = CType(Me.gvClientSettings.GetFocusedRow, Common_Objects.FactSheetItem)
        Dim eMsg As String = ""
        Dim lookAtThis As Integer

        ' Chooses the row to focus after removal: the next row if one exists, otherwise the
        ' previous one. Example: with 5 rows and handle 4 (the last) focused, row 3's ID is used;
        ' with a single row or no focus, 0 means no item is sought.
        If Me.gvClientSettings.FocusedRowHandle < 0 Then
            lookAtThis = 0
        ElseIf Me.gvClientSettings.FocusedRowHandle < Me.gvClientSettings.RowCount - 1 Then
            lookAtThis = CType(Me.gvClientSettings.GetRow(Me.gvClientSettings.FocusedRowHandle + 1), Common_Objects.FactSheetItem).ID
        ElseIf Me.gvClientSettings.RowCount = 1 Then
            lookAtThis = 0
        Else
            lookAtThis = CType(Me.gvClientSettings.GetRow(Me.gvClientSettings.FocusedRowHandle - 1), Common_Objects.FactSheetItem).ID
        End If

        If currRow IsNot Nothing Then
            If (MsgBox("Removing a field does not delete any data.  If you are removing a CUSTOM field and wish to delete the custom field entirely, you must do so through the custom field configuration process." & ControlChars.NewLine & ControlChars.NewLine &
                      "Do you wish to continue?",
                   MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Field") = MsgBoxResult.Yes) Then

                ' Success is judged by eMsg staying empty; the reload only runs when it did.
                currRow.Delete(eMsg)
                If eMsg <> "" Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Else
                    LoadFactSheet(lookAtThis)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Offers removed (IsDeleted = 1) non-custom DailyOps fields by name and puts the chosen one
    ''' back at the position after the focused client settings row.
    ''' </summary>
    Private Sub tsbRestoreField_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRestoreField.ItemClick
        Dim dashboard As Enums.Dashboards = Enums.Dashboards.DailyOps
        Dim displayOrder As Integer = Math.Max(0, gvClientSettings.FocusedRowHandle + 1)
        Dim ds As DataSet = New DataSet()
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        Dim nList As List(Of Object)
        Dim f As frmSelectFromList
        Dim i As Integer
        Dim lookAtThis As Integer

        ' ISNULL(CFTypeID, 0) = 0 keeps items with no custom field type, whether CFTypeID is NULL
        ' or 0.
        sSQL = "SELECT ID, Field FROM FactSheetItems WHERE IsDeleted = 1 AND ISNULL(CFTypeID, 0) = 0 AND DashboardLevel = " & iNull(dashboard) & " ORDER BY Field"

        If (Globals.DT.SelectFill(sSQL, "FSI", ds, eMsg)) Then
            nList = New List(Of Object)
            For Each row As DataRow In ds.Tables("FSI").Rows
                nList.Add(New Common_Objects.ListItem(
                                                      sNull(row("Field"), 0),
                                                      iNull(row("ID"), 0)
                    ))
            Next

            f = New frmSelectFromList(nList, "Select From List", "Please select a field:")
            If (f.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                If f.SelectedItem IsNot Nothing Then
                    ' The list item's Value carries the item ID built from the ID column above.
                    i = CInt(CType(f.SelectedItem, Common_Objects.ListItem).Value)

                    ' The restore is made only through this display order call; no other write is
                    ' made here before the reload.
                    If UpdateDisplayOrder(i, displayOrder, dashboard, 1, eMsg) Then
                        LoadFactSheet(i)
                    Else
                        MessageBox.Show($"An error occurred while reordering the display order of factsheet items. The error was: {eMsg}", "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Offers custom fields that are not yet fact sheet items, saves the chosen one as an item at
    ''' the position after the focused row, marks its custom field type as a fact sheet item and
    ''' reorders.
    ''' </summary>
    Private Sub tsbLinkCustomField_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbLinkCustomField.ItemClick
        Dim dashboard As Enums.Dashboards = Enums.Dashboards.DailyOps
        Dim displayOrder As Integer = Math.Max(0, Me.gvClientSettings.FocusedRowHandle + 1)
        Dim ds As DataSet = New DataSet()
        Dim eMsg As String = ""
        Dim sSQL As String = ""
        Dim nList As List(Of ListItem)
        Dim f As frmSelectFromList
        Dim i As Integer
        Dim lookAtThis As Integer

        If Globals.DT.SelectFill("EXEC GetCustomFieldsThatArentFactSheetItems " & iNull(dashboard), "FSI", ds, eMsg) Then
            nList = New List(Of ListItem)
            For Each row As DataRow In ds.Tables("FSI").Rows
                ' Each row becomes a full FactSheetItem kept in the list item's Tag, so the chosen
                ' entry can be saved without another query.
                Dim tempFSI = New FactSheetItem(row)
                nList.Add(New Common_Objects.ListItem(
                                                      tempFSI.Field,
                                                      tempFSI.ID,
                                                      tempFSI
                    ))
            Next

            f = New frmSelectFromList(nList, False, "Select From List", "Please select a field:")
            If (f.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                If f.SelectedItem IsNot Nothing Then
                    Dim myFSI As FactSheetItem = CType(CType(f.SelectedItem, Common_Objects.ListItem).Tag, FactSheetItem)

                    myFSI.DisplayOrder = displayOrder
                    ' A failed save stops here, before the CFTypes flag or the display order is
                    ' touched.
                    If Not myFSI.Save(eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                        Exit Sub
                    End If

                    sSQL = $"UPDATE CFTypes SET FSI = 1 WHERE ID = {myFSI.CFTypeID}"
                    Call Globals.DT.Update(sSQL, eMsg)

                    ' The item's ID after Save is used both for the reorder and to refocus it on
                    ' reload.
                    If UpdateDisplayOrder(myFSI.ID, displayOrder, dashboard, 1, eMsg) Then
                        LoadFactSheet(myFSI.ID)
                    Else
                        MessageBox.Show($"An error occurred while reordering the display order of factsheet items. The error was: {eMsg}", "DisplayOrder Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The edit button is disabled first and only re-enabled by FocusedRowChanged when a real row
    ''' is focused, so a group or empty focus leaves it off.
    ''' </summary>
    Private Sub gvFactSheet_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvFactSheet.FocusedRowChanged
        tsbEdit.Enabled = False
        If Me.gvFactSheet.FocusedRowHandle >= 0 Then
            FocusedRowChanged(e.FocusedRowHandle)
        End If
    End Sub
    ''' <summary>
    ''' Enables the edit button only when the item has both Editable and Edit set; it never disables
    ''' it, which is left to the caller.
    ''' </summary>
    Private Sub FocusedRowChanged(handle As Integer)
        Dim fsi As Common_objects.FactSheetItem = Me.gvFactSheet.GetRow(handle)

        If fsi.Editable And fsi.Edit Then
            tsbEdit.Enabled = True
        End If
    End Sub

    Private Sub gvFactSheet_CustomRowFilter(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowFilterEventArgs) Handles gvFactSheet.CustomRowFilter
        ' ListSourceRow is the index in the bound list, which is fsiList.
        Dim fsi As Common_objects.FactSheetItem = fsiList(e.ListSourceRow)
        ' An item is shown on the fact sheet only when both its Show and ShowOnFactSheet flags are
        ' set; setting Handled makes the grid use this decision.
        If Not (fsi.Show And fsi.ShowOnFactSheet) Then
            e.Visible = False
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Edits the focused fact sheet item's value once the role check passes; tax ID fields have
    ''' their own role rules, and the value is written either to its source table or to the client's
    ''' custom field data.
    ''' </summary>
    Private Sub tsbEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        Dim eMsg As String = ""
        If Me.gvFactSheet.FocusedRowHandle >= 0 And gUsr.CheckRoleProperty("Edit Fact Sheet Items") Then
            Dim fsi As Common_Objects.FactSheetItem = CType(Me.gvFactSheet.GetRow(Me.gvFactSheet.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim editCheck As Boolean
            Dim bEdit As Boolean
            If fsi.Editable And fsi.Edit Then
                editCheck = True
                bEdit = True
                ' Example: " Tax ID # " matches after trimming and lowering. Manage rights allow
                ' editing, View rights give a read-only message, and neither leaves both flags
                ' False so nothing at all happens.
                If fsi.Field.Trim.ToLower = "tax id #" Then
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Tax IDs", True) Then
                        bEdit = True
                        editCheck = True
                    ElseIf SharedObjects.Globals.gUsr.CheckRoleProperty("View Client Tax IDs", True) Then
                        bEdit = False
                        editCheck = True
                    Else
                        bEdit = False
                        editCheck = False
                    End If
                End If
                If editCheck And (Not bEdit) Then 'and its only view only
                    MsgBox(fsi.Field & ": " & fsi.Value, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "View Only")
                Else
                    If bEdit Then
                        Dim f As kwInputBox
                        Dim sNewValue As String = ""
                        Dim bValueErr As Boolean = False
                        Dim bChange As Boolean = False
                        Dim sSQL As String = ""
                        f = New kwInputBox("Please enter the value for '" & fsi.Field & "':", "Change Item Value", fsi.Value)
                        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            eMsg = ""
                            bChange = False
                            sNewValue = f.Value
                            If IsValidEntry(fsi, sNewValue, eMsg) Then
                                If sNewValue <> fsi.Value Then
                                    ' Direct update path: only items with a source table, column
                                    ' and ID column and no join table or join column are written
                                    ' straight to their source row.
                                    If fsi.SourceTable <> "" And fsi.SourceColumn <> "" And fsi.SourceIDColumn <> "" And fsi.JoinTable = "" And fsi.JoinColumn = "" Then
                                        'Do update here
                                        sSQL = "UPDATE " & fsi.SourceTable & " SET " & fsi.SourceColumn & " = " & sNull(sNewValue) &
                                            ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE " & fsi.SourceIDColumn &
                                            " = " & iNull(fsi.SourceID)
                                        If Globals.DT.Update(sSQL, eMsg) Then
                                            bChange = True

                                            MsgBox("Your change was saved.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Save Successful")
                                        Else
                                            MsgBox("Your change did not save for the following reason:  " & eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Failed")
                                        End If
                                    ElseIf fsi.CFTypeID > 0 Then
                                        Dim rowsAffected As Integer = 0
                                        sSQL = "UPDATE CFData SET CFValue = " & sNull(sNewValue) &
                                            ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE RefType = " & iNull(Enums.ObjectTypes.Client) &
                                            " AND RefID = " & iNull(fsi.SourceID) &
                                            " AND CFID = " & iNull(fsi.CFTypeID)

                                        If Globals.DT.UpdateRA(sSQL, rowsAffected, eMsg) Then
                                            bChange = True
                                            ' No row updated means the client has no value for
                                            ' this field yet, so one is inserted; a failed insert
                                            ' turns bChange back to False.
                                            If rowsAffected = 0 Then
                                                sSQL = "INSERT INTO CFData (RefID, RefType, CFID, CFValue, CreatedBy) VALUES (" & iNull(fsi.SourceID) & ", " & iNull(Enums.ObjectTypes.Client) & ", " & iNull(fsi.CFTypeID) & ", " & sNull(sNewValue) & ", " & iNull(SharedObjects.Globals.gUsr.RefID) & ")"
                                                If Not Globals.DT.Insert(sSQL, eMsg) Then
                                                    bChange = False
                                                End If
                                            End If
                                        End If
                                        If Not bChange Then
                                            MsgBox("Your change did not save for the following reason:  " & eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Failed")
                                        End If
                                    End If
                                End If
                                ' Items matching neither path are not written, leave bChange False
                                ' and show no message.
                                Me.Refresh()
                                Application.DoEvents()
                                ' On success the in-memory item and grid are updated without a
                                ' reload, and the main window's refresh menu item is clicked so it
                                ' shows the new value.
                                If bChange Then
                                    fsi.Value = sNewValue
                                    Me.gvFactSheet.RefreshData()

                                    Globals.fMain.RefreshToolStripMenuItem.PerformClick()
                                    'Refresh Main Menu by Calling Sub
                                    bringtofront()

                                End If
                            Else
                                ' Validation failure uses the same message as a failed save, with
                                ' IsValidEntry's text.
                                MsgBox("Your change did not save for the following reason:  " & eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Save Failed")
                            End If
                        End If
                    End If
                End If
            End If

        End If

    End Sub

    Private Sub tsbReload_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbReload.ItemClick
        LoadFactsheet()
    End Sub

    Private Sub tsbPrint_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        ' Only items both shown on the fact sheet and marked for printing are sent to the report;
        ' with none, nothing is printed.
        Dim items As New ArrayList
        For Each fsi As Common_objects.FactSheetItem In fsiList
            If fsi.ShowOnFactSheet And fsi.PrintOnFactSheet Then
                items.Add(fsi)
            End If
        Next
        If items.Count > 0 Then
            ' The report gets its own connection parameters built from the current settings and
            ' user, plus the selected items and the current client.
            Dim rInfo As New Reports.FactSheetReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr), items, gCore.CurrentClient)

            Dim eMsg As String = ""
            rInfo.RunHTMLReport(eMsg)
            ReportGenUtility.Functions.ShowReportViewer(rInfo)
        End If
    End Sub

    ''' <summary>
    ''' Checks a new value against the data type of the item's custom field type; an empty value
    ''' always passes and clears the field.
    ''' </summary>
    Private Function IsValidEntry(fsi As Common_objects.FactSheetItem, value As String, ByRef eMsg As String) As Boolean
        Dim cft As Enums.CustomFieldTypes = 0
        Dim sSQL As String = ""

        If value = "" Then
            Return True
        End If

        sSQL = "SELECT CFDataType FROM CFTypes WHERE ID = " & iNull(fsi.CFTypeID)
        Globals.DT.SelectScalarInteger(sSQL, cft, eMsg)

        ' Boolean accepts true/false and yes/no in any case, or 0, 1 and -1; "YES" passes, "2"
        ' fails. Time uses IsDate, so "14:30" passes. Text and any unlisted type accept
        ' everything.
        Select Case cft
            Case Enums.CustomFieldTypes.Number
                If Not IsNumeric(value) Then
                    eMsg = "Your entry must be numeric."
                    Return False
                End If
            Case Enums.CustomFieldTypes.Date
                If Not IsDate(value) Then
                    eMsg = "Your entry must be a valid date."
                    Return False
                End If
            Case Enums.CustomFieldTypes.Time
                If IsDate(value) = False Then
                    eMsg = "Your entry must be a valid time."
                    Return False
                End If
            Case Enums.CustomFieldTypes.Boolean
                If Not (value.ToLower = "true" Or value.ToLower = "false" Or value.ToLower = "yes" Or value.ToLower = "no" Or value = "0" Or value = "1" Or value = "-1") Then
                    eMsg = "Your entry must be a valid boolean value (Yes/No, True/False, or 1/0)."
                    Return False
                End If
            Case Enums.CustomFieldTypes.Text
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Each preference handler flips the focused item's own flag rather than reading the checkbox,
    ''' writes the new value for this user, then updates the item in memory.
    ''' </summary>
    Private Sub chkDisplayOnFS_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayOnFS.CheckedChanged
        If Me.gvPreferences.FocusedRowHandle >= 0 Then
            Dim fsi As Common_Objects.FactSheetItem = CType(Me.gvPreferences.GetRow(gvPreferences.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim value = Not fsi.ShowOnFactSheet

            UpdateUserFactSheetPreference(fsi, "FactSheet", value)

            fsi.ShowOnFactSheet = value
            ' Refreshing makes CustomRowFilter run again, so the item appears on or disappears
            ' from the fact sheet grid at once.
            gvFactSheet.RefreshData()
        End If
    End Sub

    Private Sub chkDisplayOnDB_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayOnDB.CheckedChanged
        If gvPreferences.FocusedRowHandle >= 0 Then
            Dim fsi As Common_Objects.FactSheetItem = CType(gvPreferences.GetRow(gvPreferences.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim value = Not fsi.ShowOnDashboard

            UpdateUserFactSheetPreference(fsi, "Dashboard", value)

            fsi.ShowOnDashboard = value

            ' Listeners are told the new dashboard state for this item.
            RaiseEvent DisplayOnDashboardChange(fsi, value)
        End If
    End Sub

    Private Sub chkPrintWithFactSheet_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrintWithFactSheet.CheckedChanged
        If gvPreferences.FocusedRowHandle >= 0 Then
            Dim fsi As Common_Objects.FactSheetItem = CType(gvPreferences.GetRow(gvPreferences.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim value = Not fsi.PrintOnFactSheet

            ' The column name is bracketed because PRINT is a T-SQL keyword.
            UpdateUserFactSheetPreference(fsi, "[Print]", value)

            fsi.PrintOnFactSheet = value
        End If
    End Sub

    ''' <summary>
    ''' Upserts one column of this user's preference row for the item: update first, and insert only
    ''' when no row was updated. The column name is spliced into the SQL text, so callers pass fixed
    ''' names: FactSheet, Dashboard or [Print].
    ''' </summary>
    Private Sub UpdateUserFactSheetPreference(ByRef fsi As Common_objects.FactSheetItem, field As String, bChecked As Boolean)
        Dim rowsEffected As Integer = 0
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "UPDATE FactSheetItemUserPreferences SET " & field & " = " & bNull(bChecked) & " WHERE FactSheetItemID = " & iNull(fsi.ID) & " AND EmployeeID = " & iNull(SharedObjects.Globals.gUsr.RefID)

        If (Globals.DT.UpdateRA(sSQL, rowsEffected, eMsg)) Then
            If rowsEffected = 0 Then
                'need to insert
                sSQL = "INSERT INTO FactSheetItemUserPreferences (FactSheetItemID, EmployeeID, " & field & ") VALUES (" & iNull(fsi.ID) & ", " & iNull(SharedObjects.Globals.gUsr.RefID) & ", " & bNull(bChecked) & ")"
                Call Globals.DT.Insert(sSQL, eMsg)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips the client-level Dashboard flag for the focused client settings item. Turning it on
    ''' re-announces the item only if this user also wants it on the dashboard; turning it off also
    ''' clears the user's dashboard preference and always announces removal.
    ''' </summary>
    Private Sub chkDashboard_CheckedChanged(sender As Object, e As EventArgs) Handles chkDashboard.CheckedChanged
        If Me.gvClientSettings.FocusedRowHandle >= 0 Then
            Dim fsi As Common_objects.FactSheetItem = CType(Me.gvClientSettings.GetRow(Me.gvClientSettings.FocusedRowHandle), Common_objects.FactSheetItem)
            Dim newValue As Boolean = Not fsi.Dashboard

            UpdateClientFactSheetPreference(fsi, "Dashboard", newValue)


            fsi.Dashboard = newValue
            If newValue Then

                If fsi.ShowOnDashboard Then
                    RaiseEvent DisplayOnDashboardChange(fsi, True)
                End If
            Else

                ' Moves focus in the preferences grid to the same item before its preference is
                ' changed.
                For i As Integer = 0 To gvPreferences.RowCount - 1
                    If fsi.ID = CType(gvPreferences.GetRow(i), Common_Objects.FactSheetItem).ID Then
                        gvPreferences.FocusedRowHandle = i
                        Exit For
                    End If
                Next
                If fsi.ShowOnDashboard Then
                    UpdateUserFactSheetPreference(fsi, "Dashboard", False)
                    fsi.ShowOnDashboard = False
                End If
                RaiseEvent DisplayOnDashboardChange(fsi, False)

            End If
            ' Refreshes the preferences grid so the cleared ShowOnDashboard value appears there.
            gvPreferences.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Flips the client-level Mobile flag for the focused item and stores it for the current
    ''' client.
    ''' </summary>
    Private Sub chkMobile_CheckedChanged(sender As Object, e As EventArgs) Handles chkMobile.CheckedChanged
        If Me.gvClientSettings.FocusedRowHandle >= 0 Then
            Dim fsi As Common_Objects.FactSheetItem = CType(Me.gvClientSettings.GetRow(Me.gvClientSettings.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim newValue As Boolean = Not fsi.Mobile

            UpdateClientFactSheetPreference(fsi, "Mobile", newValue)

            fsi.Mobile = newValue
        End If
    End Sub

    ''' <summary>
    ''' Flips the client-level API flag for the focused item and stores it for the current client.
    ''' </summary>
    Private Sub chkAPI_CheckedChanged(sender As Object, e As EventArgs) Handles chkAPI.CheckedChanged
        If Me.gvClientSettings.FocusedRowHandle >= 0 Then
            Dim fsi As Common_Objects.FactSheetItem = CType(Me.gvClientSettings.GetRow(Me.gvClientSettings.FocusedRowHandle), Common_Objects.FactSheetItem)
            Dim newValue As Boolean = Not fsi.API
            UpdateClientFactSheetPreference(fsi, "API", newValue)

            fsi.API = newValue
        End If
    End Sub

    ''' <summary>
    ''' Same flow as chkDashboard_CheckedChanged but for the client-level Show flag; hiding an item
    ''' also clears this user's dashboard preference for it, and Show is one of the two flags
    ''' CustomRowFilter needs.
    ''' </summary>
    Private Sub chkShow_CheckedChanged(sender As Object, e As EventArgs) Handles chkShow.CheckedChanged
        If gvClientSettings.FocusedRowHandle >= 0 Then
            Dim row As Integer = gvClientSettings.FocusedRowHandle
            Dim fsi As Common_Objects.FactSheetItem = CType(gvClientSettings.GetRow(row), Common_Objects.FactSheetItem)
            Dim newValue As Boolean = Not fsi.Show

            UpdateClientFactSheetPreference(fsi, "Show", newValue)

            fsi.Show = newValue
            If newValue Then

                If fsi.ShowOnDashboard Then
                    RaiseEvent DisplayOnDashboardChange(fsi, True)
                End If
            Else

                For i As Integer = 0 To Me.gvPreferences.RowCount - 1
                    If fsi.ID = CType(gvPreferences.GetRow(i), Common_Objects.FactSheetItem).ID Then
                        gvPreferences.FocusedRowHandle = i
                        Exit For
                    End If
                Next
                If fsi.ShowOnDashboard Then
                    UpdateUserFactSheetPreference(fsi, "Dashboard", False)
                    fsi.ShowOnDashboard = False
                End If
                RaiseEvent DisplayOnDashboardChange(fsi, False)

            End If
            gvPreferences.RefreshData()
        End If
    End Sub


    ''' <summary>
    ''' Upserts one column of the current client's preference row for the item, keyed by item ID and
    ''' mCurClientID: update first, insert only when no row was updated. Callers pass fixed column
    ''' names.
    ''' </summary>
    Private Sub UpdateClientFactSheetPreference(ByRef fsi As Common_Objects.FactSheetItem, field As String, bChecked As Boolean)
        Dim rowsEffected As Integer = 0
        Dim eMsg As String = ""
        Dim sSQL As String = ""

        sSQL = "UPDATE FactSheetItemClientPreferences SET " & field & " = " & bNull(bChecked) & " WHERE FactSheetItemID = " & iNull(fsi.ID) & " AND ClientID = " & iNull(Me.mCurClientID)

        If (Globals.DT.UpdateRA(sSQL, rowsEffected, eMsg)) Then
            If rowsEffected = 0 Then
                'need to insert
                sSQL = "INSERT INTO FactSheetItemClientPreferences (FactSheetItemID, ClientID, " & field & ") VALUES (" & iNull(fsi.ID) & ", " & iNull(Me.mCurClientID) & ", " & bNull(bChecked) & ")"
                Call Globals.DT.Insert(sSQL, eMsg)

            End If
        End If
    End Sub
End Class
