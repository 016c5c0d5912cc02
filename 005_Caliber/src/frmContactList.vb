' Shows the current group's contacts in a grid that host forms embed, and lets them react to the
' unit behind a contact. LoadForm records the group, then LoadContacts runs a stored procedure and
' copies each result row into a display table. That table's hidden Tag column keeps the source
' row, and the selection, double-click and context-menu handlers read the unit ID back out of it.
' A host calls SelectUnit to highlight the rows of gCore.CurrentUnit, and a double-click sets
' gCore.CurrentUnit and raises UnitDoubleClicked back to the host. Every method repeats one
' pattern: log entry, start a stopwatch, log a fault and rethrow on error, and log the elapsed
' time in Finally.
Imports System.Reflection
Imports CaliberPrinting.ReportGenUtility
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects


''' <summary>
''' LoadForm must run before SelectUnit or the menu handlers, because mContactSource and the grid
''' binding are only created in LoadContacts.
''' </summary>
Public Class frmContactList
    Inherits Common_Objects.ToolboxBase

    'This form posts events as it is a child item that is contained by other forms that need to interact or
    'link with events.
    Public Event UnitSelected(ByRef uID As Integer)
    ''' <summary>
    ''' Raised from OpenUnit after gCore.CurrentUnit has been set to the same unit, so a handler can
    ''' read either the argument or the global.
    ''' </summary>
    Public Event UnitDoubleClicked(ByRef u As Unit)

    ''' <summary>
    ''' Copied from gCore.CurrentGroup in LoadForm and passed to the contact query. It stays fixed
    ''' until LoadForm runs again, so the family-members toggle reloads the same group.
    ''' </summary>
    Private GroupID As Integer

#Region "Properties"
    ''' <summary>
    ''' True while LoadContacts rebuilds the grid; the Paint handler draws a loading message only
    ''' while it is set.
    ''' </summary>
    Public IsLoading As Boolean = False
    Dim bSuppressEvents As Boolean = False

    ''' <summary>
    ''' Set by LoadPermissions: True when the user lacks the "Manage Group Contacts" role property,
    ''' False otherwise.
    ''' </summary>
    Dim bReadOnly As Boolean = False

    Dim bMultiSelecting As Boolean = False

    Dim dSelDGR As ControlsLib.DJDataGridViewRow = Nothing

    ''' <summary>
    ''' True only while SelectUnit is running SelectItemsFromUnitList, and carries the caller's
    ''' bFromUnitList value for that call.
    ''' </summary>
    Private mbSelectingFromUnitList As Boolean = False

    ''' <summary>
    ''' The Tag (source DataRow) of the first selected grid row, captured at the start of
    ''' LoadContacts before the grid is unbound; Nothing when nothing was selected.
    ''' </summary>
    Private mSelectedTag As Object = Nothing

#End Region
#Region "Form"

    ''' <summary>
    ''' Display table rebuilt by each LoadContacts and bound to dgMain. Its Tag column holds the
    ''' query's original DataRow, which later handlers cast back to read UnitID. It stays Nothing
    ''' until the first load.
    ''' </summary>
    Private mContactSource As DataTable
    Private mUserSelectedUnitID As Integer = 0
    ''' <summary>
    ''' Set True while SelectItemsFromUnitList changes the grid selection in code, so the change is
    ''' known to be programmatic rather than a user click.
    ''' </summary>
    Private mDontCatchSelectionEvent As Boolean = False
    ''' <summary>
    ''' Unit ID copied from gCore.CurrentUnit in SelectUnit and compared with each contact row's
    ''' UnitID when choosing rows to select.
    ''' </summary>
    Private mIncomingUnitID As Integer = 0

    Private bClickedItem As Boolean = False
    Private mClearCount As Integer = 0

#End Region

    ''' <summary>
    ''' Public entry point for the host. The group ID must be set before LoadContacts because the
    ''' query uses it. Permissions are read after the grid is filled, and multi-select is switched
    ''' on last. Any exception is logged as a fault and rethrown to the host.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            GroupID = gCore.CurrentGroup.ID

            dSelDGR = Nothing

            LoadContacts()
            LoadPermissions()

            gvMain.OptionsSelection.MultiSelect = True
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' Sets bReadOnly from a single role check and does not itself change any control.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            'Manage Group Contacts
            If gUsr.CheckRoleProperty("Manage Group Contacts") = False Then
                bReadOnly = True
                ' Leaving from inside Try still runs Finally, so the timing entry is logged on
                ' this path too.
                Exit Sub
            Else
                bReadOnly = False
            End If

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' The body is empty, so a call only records entry and elapsed time.
    ''' </summary>
    Public Sub ChangeToggleState()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when there is no current unit. Otherwise it raises the flag, copies the unit
    ''' ID, selects every matching contact row, and lowers the flag.
    ''' </summary>
    Public Sub SelectUnit(ByVal bFromUnitList As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {bFromUnitList}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If Nothing Is gCore.CurrentUnit Then Exit Sub

            mbSelectingFromUnitList = bFromUnitList

            mIncomingUnitID = gCore.CurrentUnit.UnitID

            SelectItemsFromUnitList()

            mbSelectingFromUnitList = False

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' Empty body; each click only produces timing log entries.
    ''' </summary>
    Private Sub dgMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' LoadContacts unbinds the grid and pumps messages while IsLoading is True, so this paint
    ''' draws the text over the empty grid at (4, 21). The font is created and disposed on every
    ''' paint.
    ''' </summary>
    Private Sub dgMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgMain.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If IsLoading Then
                Using fLoading As New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
                    e.Graphics.DrawString("Loading Contact List." & "  Please wait...", fLoading, Brushes.DarkBlue, 4.0!, 21.0!)
                End Using
            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the contact grid from the database for GroupID, honouring the family-members
    ''' toggle. The steps are: remember the current selection, show the loading state, query, copy
    ''' the rows into a fresh display table, bind it, hide the Tag column, and clear the selection.
    ''' </summary>
    Private Sub LoadContacts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            mSelectedTag = Nothing
            ' GetSelectedRows()(0) is the first selected handle; its row's Tag is kept before the
            ' data source is replaced and the handle stops being valid.
            If gvMain.SelectedRowsCount > 0 Then
                mSelectedTag = gvMain.GetDataRow(gvMain.GetSelectedRows()(0))("Tag")
            End If

            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            bSuppressEvents = True  'Prevent SelectionChanged event from working.

            ' IsLoading is raised and the grid unbound before DoEvents, so the pumped paint
            ' message shows the loading text before the query blocks the UI thread.
            IsLoading = True
            dgMain.DataSource = Nothing
            Application.DoEvents()

            'Fill ds with the contents of the Contacts table
            sSQL = "EXEC LoadContactListForGroup " & xNullFunctions.iNull(GroupID, 1, True) & ", " & xNullFunctions.bNull(tsbShowFamilyMembers.Checked, 1, True)
            ' SelectFill puts the result in table "Con" and returns any error as text. An error is
            ' only shown in a message box and loading continues with whatever the DataSet holds.
            DT.SelectFill(sSQL, "Con", ds, sError)
            If sError <> "" Then MessageBox.Show(sError, "Contact List", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' A new table is built on every load, with display captions as column names. Tag is
            ' typed Object so it can hold a whole DataRow.
            mContactSource = New DataTable
            With mContactSource.Columns
                .Add("First Name", GetType(String))
                .Add("Last Name", GetType(String))
                .Add("Address", GetType(String))
                .Add("Unit #", GetType(String))
                .Add("Phone", GetType(String))
                .Add("Email", GetType(String))
                .Add("Type", GetType(String))
                .Add("Tag", GetType(System.Object))
            End With


            'Add a row to the datagrid for each contact.
            Dim sSort As String = ""
            ' When the query produced no "Con" table, the grid stays unbound, mContactSource has
            ' columns but no rows, and the column and selection setup below is skipped.
            If Not ds.Tables("Con") Is Nothing Then
                ' An empty filter with the empty sort string returns every row in the table's own
                ' order.
                For Each dr As DataRow In ds.Tables("Con").Select("", sSort)
                    Dim drTarget As DataRow = mContactSource.NewRow

                    drTarget("First Name") = xNullFunctions.sNull(dr("FirstName"), 0, True)
                    drTarget("Last Name") = xNullFunctions.sNull(dr("LastName"), 0, True)
                    drTarget("Address") = xNullFunctions.sNull(dr("Address1"), 0, True)
                    ' The query result may lack UnitNumber; in that case the Unit # cell is an
                    ' empty string instead of failing on a missing column.
                    If dr.Table.Columns.Contains("UnitNumber") Then
                        drTarget("Unit #") = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                    Else
                        drTarget("Unit #") = ""
                    End If
                    drTarget("Phone") = xNullFunctions.sNull(dr("PrimaryPhone"), 0, True)
                    drTarget("Email") = xNullFunctions.sNull(dr("FirstEmail"), 0, True)
                    drTarget("Type") = xNullFunctions.sNull(dr("Type"), 0, True)
                    ' The whole source row is kept so that UnitID, which has no visible column,
                    ' can be read later by SelectItemsFromUnitList, the double-click and the menu
                    ' handlers.
                    drTarget("Tag") = dr

                    mContactSource.Rows.Add(drTarget)

                Next

                dgMain.DataSource = mContactSource

                ' Hides the column named colTag and keeps it out of the customization form, so the
                ' user can neither see nor re-add the object-holding column.
                For Each cCol As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                    If cCol.Name = "colTag" Then
                        cCol.Visible = False
                        cCol.OptionsColumn.ShowInCustomizationForm = False
                    End If
                Next

                dgMain.SetProperties(True, gvMain, True, False)

                ' Leaves the freshly bound grid with no selected rows.
                gvMain.ClearSelection()

            End If

            bSuppressEvents = False
            IsLoading = False

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the seven display values in the same order and with the same null handling as the
    ''' first seven columns of mContactSource, without the Tag. A missing UnitNumber column gives an
    ''' empty string.
    ''' </summary>
    Private Function LoadDGRArray(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {dr}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim AL As New ArrayList    'Load each row of data with text from the
            'appropriate fields from dr

            AL.Add(xNullFunctions.sNull(dr("FirstName"), 0, True))
            AL.Add(xNullFunctions.sNull(dr("LastName"), 0, True))
            AL.Add(xNullFunctions.sNull(dr("Address1"), 0, True))
            If dr.Table.Columns.Contains("UnitNumber") Then
                AL.Add(xNullFunctions.sNull(dr("UnitNumber"), 0, True))
            Else
                AL.Add("")
            End If
            AL.Add(xNullFunctions.sNull(dr("PrimaryPhone"), 0, True))
            AL.Add(xNullFunctions.sNull(dr("FirstEmail"), 0, True))
            AL.Add(xNullFunctions.sNull(dr("Type"), 0, True))

            Return AL.ToArray(GetType(System.Object))

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Function

    ''' <summary>
    ''' Flips Checked before reloading, because LoadContacts reads tsbShowFamilyMembers.Checked to
    ''' build the query's second argument.
    ''' </summary>
    Private Sub tsbShowFamilyMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowFamilyMembers.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            tsbShowFamilyMembers.Checked = Not (tsbShowFamilyMembers.Checked)

            LoadContacts()

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
    ''' <summary>
    ''' Wired to dgMain.Click despite its name; the body is empty, so it only logs timing.
    ''' </summary>
    Private Sub dgMain_CellMouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the wait cursor while host handlers run. The global current unit is assigned before
    ''' the event so handlers see the new unit, and then the default cursor is restored.
    ''' </summary>
    Private Sub OpenUnit(ByVal u As Unit)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {u}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            'Force update of current unit. 
            gCore.CurrentUnit = u
            RaiseEvent UnitDoubleClicked(u)
            Me.Cursor = Cursors.Default
            Cursor.Show()
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' The guard checks for any selected row, but the unit comes from the focused row's Tag. Its
    ''' UnitID goes through xNullFunctions.iNull and gCore.GetObjectFromID to load the Unit that is
    ''' opened.
    ''' </summary>
    Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If gvMain.SelectedRowsCount > 0 Then
                Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)("Tag")

                OpenUnit(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, xNullFunctions.iNull(dr("UnitID"), 0, True)))
            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Needs mContactSource to exist, so LoadContacts must have run. Multi-select is forced on so
    ''' that the repeated SelectRow calls add to one another instead of replacing the selection.
    ''' </summary>
    Private Sub SelectItemsFromUnitList()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            mDontCatchSelectionEvent = True 'Avoid selection event.
            gvMain.ClearSelection()

            gvMain.OptionsSelection.MultiSelect = True

            Application.DoEvents()

            Dim bFirstDone As Boolean = False
            Dim i As Integer
            ' Loops by data-source index i; GetRowHandle(i) turns it into the grid's row handle,
            ' so the right rows are chosen even when the grid is sorted.
            For i = 0 To mContactSource.Rows.Count - 1
                ' Example: source rows with UnitIDs 7, 3, 7, 9, 7 and mIncomingUnitID 7 select
                ' rows 0, 2 and 4, and only row 0 is scrolled into view. If no row matches, the
                ' selection stays empty.
                If xNullFunctions.iNull(CType(mContactSource.Rows(i)("Tag"), DataRow)("UnitID"), 0, True) = mIncomingUnitID Then
                    If Not bFirstDone Then
                        bFirstDone = True
                        gvMain.MakeRowVisible(gvMain.GetRowHandle(i))
                        gvMain.SelectRow(gvMain.GetRowHandle(i))
                    Else
                        gvMain.SelectRow(gvMain.GetRowHandle(i))
                    End If
                End If
            Next
            mDontCatchSelectionEvent = False
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub


    ''' <summary>
    ''' Empty body; only timing is logged.
    ''' </summary>
    Private Sub gvMain_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvMain.RowCellClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a violation form, without waiting, for the focused row's unit. A Unit is created only
    ''' for a positive ID; otherwise the form gets Nothing.
    ''' </summary>
    Private Sub NewViolationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewViolationToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If gvMain.SelectedRowsCount > 0 Then
                Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)

                If Not dr Is Nothing Then
                    Dim unitid As Integer = xNullFunctions.iNull(CType(dr("Tag"), DataRow)("UnitID"), 0, True)
                    Dim u As Unit = Nothing

                    Dim frmV As New frmViolation
                    If unitid > 0 Then
                        u = New Unit(unitid)
                    End If
                    frmV.Unit = u

                    ' The account lookup runs even when unitid is 0, and UnitAccountID is set only
                    ' when an account row came back.
                    Dim acctForViolation As UnitAccount = GetUnitAccountFromUnitID(unitid)
                    If Not acctForViolation Is Nothing Then frmV.UnitAccountID = acctForViolation.ID

                    frmV.Group = gCore.CurrentGroup
                    frmV.Client = gCore.CurrentClient
                    frmV.Show()
                End If

            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Same focused-row unit handling as the violation handler, but the maintenance form is shown
    ''' modally. It gets no common area, a default point at (0, 0), and the current group and
    ''' client.
    ''' </summary>
    Private Sub NewMaintenanceIssueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewMaintenanceIssueToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If gvMain.SelectedRowsCount > 0 Then
                Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)

                If Not dr Is Nothing Then
                    Dim unitid As Integer = xNullFunctions.iNull(CType(dr("Tag"), DataRow)("UnitID"), 0, True)
                    Dim u As Unit = Nothing

                    Dim newProb As New frmProblem
                    If unitid > 0 Then
                        u = New Unit(unitid)
                    End If
                    newProb.Unit = u

                    newProb.CommonArea = Nothing
                    newProb.AdhocPoint = New Point

                    newProb.Group = gCore.CurrentGroup
                    newProb.Client = gCore.CurrentClient
                    newProb.ShowDialog()
                End If

            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a UnitAccount built from the first row of the procedure's result, or Nothing when
    ''' there are no rows. Error text from SelectFill is turned into an exception, which the Catch
    ''' logs and rethrows.
    ''' </summary>
    Private Function GetUnitAccountFromUnitID(unitID As Integer) As UnitAccount
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {unitID}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim uA As UnitAccount = Nothing
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            sSQL = "EXEC GetUnitAccountFromUnitID " & xNullFunctions.iNull(unitID, 1, True)

            DT.SelectFill(sSQL, "UA", ds, sError)
            If Not String.IsNullOrEmpty(sError) Then Throw New Exception(sError)

            ' Exit For stops after the first row, so any later rows are ignored.
            For Each dr As DataRow In ds.Tables("UA").Rows
                uA = New UnitAccount(dr, False)
                Exit For
            Next

            Return uA

        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Function

    ''' <summary>
    ''' Empty body; only timing is logged.
    ''' </summary>
    Private Sub CloseMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMenuToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Every time the menu opens, all three items are reset to disabled and the maintenance caption
    ''' is restored before they are enabled again from the current state. With a selection, a
    ''' violation is always allowed. A maintenance issue also needs the client's
    ''' TrackUnitMaintenance flag and the role property. An architectural request needs its own role
    ''' property.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            NewViolationToolStripMenuItem.Enabled = False
            NewMaintenanceIssueToolStripMenuItem.Enabled = False
            NewMaintenanceIssueToolStripMenuItem.Text = "New Maintenance Issue"
            NewArchitecturalRequestToolStripMenuItem.Enabled = False

            If gvMain.SelectedRowsCount > 0 Then
                NewViolationToolStripMenuItem.Enabled = True
                ' Example: when the client does not track unit maintenance, the item stays
                ' disabled even for a user holding "Manage Maintenance Problems".
                If gCore.CurrentClient.TrackUnitMaintenance Then
                    NewMaintenanceIssueToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Manage Maintenance Problems")
                End If
                NewArchitecturalRequestToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Manage Architectural Items")
            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid as it is displayed: the report is built from dgMain itself, with the current
    ''' group's ClientID, or 0 when no group is current.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim iClientID As Integer = 0

            If Not gCore.CurrentGroup Is Nothing Then
                iClientID = gCore.CurrentGroup.ClientID
            End If


            'Create the report
            Dim rep As Reports.DataGridReport = New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgMain, "Contact List", "", 2, iClientID)
            Dim sError As String = ""
            ' The viewer is opened only when RunReport returns no error text.
            rep.RunReport(sError)

            If sError <> "" Then
                MessageBox.Show(sError, "Contact List", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ReportGenUtility.Functions.ShowReportViewer(rep, False)
            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Starts an architectural request for the focused row's unit through its unit account. Nothing
    ''' happens when no account is found, and Finally still logs the timing.
    ''' </summary>
    Private Sub NewArchitecturalRequestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewArchitecturalRequestToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If gvMain.SelectedRowsCount > 0 Then
                Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)

                If Not dr Is Nothing Then
                    Dim unitid As Integer = xNullFunctions.iNull(CType(dr("Tag"), DataRow)("UnitID"), 0, True)
                    Dim NA As New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)
                    Dim UnitAcct As UnitAccount = GetUnitAccountFromUnitID(unitid)

                    If UnitAcct Is Nothing Then Exit Sub
                    ' Loads the account's Unit when it is not already loaded, because the Unit
                    ' object is passed on to AddNewArchitectural.
                    If UnitAcct.Unit Is Nothing Then UnitAcct.LoadUnit("")

                    NA.AddNewArchitectural(gCore.CurrentClient.ClientID, UnitAcct.ID, UnitAcct.AccountNumber, gCore.CurrentGroup, UnitAcct.Unit, UnitAcct.ID, "", False, Now, 0, 0)

                End If

            End If
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub

    ''' <summary>
    ''' Empty body; each wheel movement only logs timing.
    ''' </summary>
    Private Sub dgMain_MouseWheel(sender As Object, e As MouseEventArgs) Handles dgMain.MouseWheel
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Group Dashboard.Contact List", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch exc As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")
        End Try
    End Sub
End Class
