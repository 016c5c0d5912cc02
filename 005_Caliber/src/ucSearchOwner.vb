' Shows a grid of contact rows that the user narrows by typing into search boxes, and reports the
' row the user picks. LoadData fills a DataSet from a stored-procedure call built from the chosen
' client and the settings, LoadDataGrid binds its "Contacts" table and shows only the configured
' columns, and Search turns the box texts into a grid filter, so reloads run in that order.
' ConfigureSearchArea lays out the boxes named in the settings and reruns on every resize. Column
' moves save the grid layout to an XML file, which LoadDataGrid restores. Double-clicking a row,
' or pressing Enter on it, raises ContactSelected with the underlying DataRow.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Text
Imports SharedObjects.Common_Objects

Public Class ucSearchOwner

    Inherits System.Windows.Forms.UserControl
    
    Private bToggling As Boolean = False
    ''' <summary>
    ''' Set by ClearFilters while it empties the boxes, so each box's TextChanged does not refilter;
    ''' one Search runs afterwards instead.
    ''' </summary>
    Private bSuspendSearch As Boolean = False
    ''' <summary>
    ''' Replaced on every LoadData; LoadDataGrid and its visibility pass read only its "Contacts"
    ''' table.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Result of the last LoadData; also True when the client selector is shown but no client is
    ''' chosen, in which case no "Contacts" table exists and the grid stays empty.
    ''' </summary>
    Private bSuccess As Boolean = False
    Private mOSSettings As OwnerSearchSettings
    ''' <summary>
    ''' 0 means no client; LoadData queries only when the selector is hidden or this is positive.
    ''' </summary>
    Private ClientID As Integer = 0
    ''' <summary>
    ''' After Enter raises ContactSelected in gvMain_KeyUp, this makes the next KeyUp get marked
    ''' handled and resets the flag.
    ''' </summary>
    Private bEnterHandled As Boolean = False
    ''' <summary>
    ''' Set by ConfigureSearchArea to the client combo or the first laid-out box; used as the focus
    ''' target after clearing.
    ''' </summary>
    Private FirstControl As Control
    ''' <summary>
    ''' True during LoadDataGrid, so that column moves caused by reordering or restoring the layout
    ''' do not trigger SaveViewSettings.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Folder under the user's application data folder that GetViewName uses for layout files.
    ''' </summary>
    Private mViewSettingsFolder As String = "Caliber"

    Public Event ContactSelected(ByVal dgr As DataRow)
    Public Event ClearedFilters()
    Public Event ClientChanged()
    Public Property ColumnHeaderHeight() As Integer
        Get
            ColumnHeaderHeight = gvMain.ColumnPanelRowHeight
        End Get
        Set(ByVal Value As Integer)
            gvMain.ColumnPanelRowHeight = Value
        End Set
    End Property
    Public Property RowHeight() As Integer
        Get
            RowHeight = gvMain.RowHeight
        End Get
        Set(ByVal Value As Integer)
            gvMain.RowHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing until the control sits on a top-level control, whose Name keys the settings;
    ''' the settings are re-read on every call.
    ''' </summary>
    Public Sub LoadData()
        'Populate DataSet

        If Me.TopLevelControl IsNot Nothing Then
            'Load the lookupTables DataSet
            Dim lsSQL As String = ""
            Dim DSName As String = ""
            mOSSettings = New OwnerSearchSettings(Me.TopLevelControl.Name)
            mDS = New DataSet

            ' With the selector shown and no client chosen, the query is skipped and an empty
            ' DataSet counts as success.
            If mOSSettings.ShowClientSelector = False Or ClientID > 0 Then
                ' Passes the client ID, the prior-owners setting and the current user's RefID, in
                ' that order.
                lsSQL = "EXEC LoadSearchData_Contacts " & ClientID & ", " & AlmeVo.xNullFunctions.bNull(mOSSettings.ShowPriorOwners) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
                bSuccess = Globals.DT.SelectFill(lsSQL, "Contacts", mDS, DSName)
            Else
                bSuccess = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the data source first, so the grid ends up empty when the last load failed or
    ''' produced no "Contacts" table.
    ''' </summary>
    Public Sub LoadDataGrid()

        bIsLoading = True

        gcMain.DataSource = Nothing

        If bSuccess Then
            If mDS.Tables("Contacts") IsNot Nothing Then
                gcMain.Text = "Loading data.  Please wait..."

                ' Lets the loading message paint before the column work and rebinding.
                Application.DoEvents()

                Dim dtTemp As DataTable = mDS.Tables("Contacts")
                Dim dc As DataColumn
                ' Moves each configured column to its list position, e.g. a ColumnList of
                ' LastName, FirstName puts LastName at ordinal 0 and FirstName at 1; names the
                ' table lacks come back as Nothing and are skipped.
                For i As Integer = 0 To mOSSettings.ColumnList.Count - 1
                    dc = dtTemp.Columns.Item(mOSSettings.ColumnList.Item(i))
                    If dc IsNot Nothing Then
                        dc.SetOrdinal(i)
                    End If
                Next

                dtTemp.AcceptChanges()

                gcMain.DataSource = dtTemp

                ' Hides every grid column whose field is not in the configured column list.
                For Each gc As GridColumn In gvMain.Columns
                    gc.Visible = mOSSettings.ColumnList.Contains(gc.FieldName)
                Next
                If gvMain.RowCount > 0 Then
                    gcMain.Text = String.Empty
                Else
                    gcMain.Text = "No data to display"
                End If

                gvMain.BestFitColumns()
            End If

        End If
        gvMain.ClearSelection()
        gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        lblRows.Text = "Rows = " & gvMain.RowCount

        ' A restored layout can change column visibility, so the configured list is applied again
        ' below and wins over the saved file.
        LoadViewSettings()

        If bSuccess AndAlso mDS.Tables("Contacts") IsNot Nothing Then
            For Each gc As GridColumn In gvMain.Columns
                gc.Visible = mOSSettings.ColumnList.Contains(gc.FieldName)
            Next
        End If

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Down arrow in any search box moves focus into the grid, but only when it has rows.
    ''' </summary>
    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFirstName.KeyDown, txtLastName.KeyDown, txtAddress.KeyDown, txtZipCode.KeyDown, txtState.KeyDown, txtCity.KeyDown, txtClient.KeyDown, txtMiddleInitial.KeyDown, txtAccountNumber.KeyDown, txtLotNumber.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Down Then
            If gvMain.RowCount > 0 Then
                gvMain.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every keystroke refilters the grid and refreshes the row count.
    ''' </summary>
    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirstName.TextChanged, txtLastName.TextChanged, txtAddress.TextChanged, txtZipCode.TextChanged, txtState.TextChanged, txtCity.TextChanged, txtClient.TextChanged, txtMiddleInitial.TextChanged, txtAccountNumber.TextChanged, txtLotNumber.TextChanged
        Search()
        lblRows.Text = "Rows = " & gvMain.RowCount
    End Sub

    Private Sub pbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbClear.Click
        ClearFilters()
        If cboClients.Visible Then
            cboClients.Focus()
        Else
            If FirstControl IsNot Nothing Then
                FirstControl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties every text box on the panel and, when shown, the client combo; clearing the combo
    ''' raises its EditValueChanged, which reloads with ClientID 0 and so leaves an empty grid.
    ''' </summary>
    Private Sub ClearFilters()
        bSuspendSearch = True
        Dim aCtrl As Control
        For Each aCtrl In pnlAR.Controls
            ' The client combo is left out here because its value is reset separately below.
            If TypeOf (aCtrl) Is TextBox OrElse (TypeOf (aCtrl) Is DevExpress.XtraEditors.TextEdit AndAlso aCtrl IsNot cboClients) Then
                aCtrl.Text = ""
            End If
        Next

        If mOSSettings.ShowClientSelector Then
            cboClients.EditValue = Nothing
        End If

        bSuspendSearch = False

        ' Raised before the final Search, so handlers run while the grid still shows the old
        ' filter.
        RaiseEvent ClearedFilters()

        Search()
        lblRows.Text = "Rows = " & gvMain.RowCount
    End Sub
    ''' <summary>
    ''' With False nothing happens; with True filters are cleared and focus returns to the first
    ''' control.
    ''' </summary>
    Public Sub StartOver(ByVal bClearFilters As Boolean)
        If bClearFilters Then
            ClearFilters()
            If FirstControl IsNot Nothing Then
                FirstControl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each visible box's Tag lists pipe-separated column names; only names in the column list are
    ''' used, OR-ed within a box and AND-ed across boxes. E.g. Tag "FirstName|LastName" with text
    ''' O'Neil gives (FirstName LIKE '%O''Neil%' OR LastName LIKE '%O''Neil%'); boxes with no Tag or
    ''' no text add nothing.
    ''' </summary>
    Private Sub Search()

        Dim sbFilter As StringBuilder
        If bSuspendSearch = False Then
            sbFilter = New StringBuilder

            For Each aCtrl As Control In pnlAR.Controls
                If aCtrl.Visible And (TypeOf (aCtrl) Is TextBox Or TypeOf (aCtrl) Is DevExpress.XtraEditors.TextEdit) And aCtrl.Visible Then
                    If aCtrl.Tag IsNot Nothing Then
                        If aCtrl.Text <> "" Then
                            ' Doubling single quotes keeps the typed text inside the quoted LIKE
                            ' literal.
                            Dim sSearch As String = aCtrl.Text.Replace("'", "''")
                            Dim sbPortionFilter As New StringBuilder
                            For j As Integer = 0 To aCtrl.Tag.ToString.Split("|").Length - 1
                                If mOSSettings.ColumnList.Contains(aCtrl.Tag.ToString.Split("|")(j)) Then
                                    If sbPortionFilter.Length = 0 Then
                                        ' The parentheses depend on how many names the Tag holds,
                                        ' not how many match, so a two-name Tag with one match is
                                        ' still wrapped.
                                        If aCtrl.Tag.ToString.Split("|").Length > 1 Then sbPortionFilter.Append("(")
                                        sbPortionFilter.Append(aCtrl.Tag.ToString.Split("|")(j) & " LIKE '%" & sSearch & "%'")
                                    Else
                                        sbPortionFilter.Append(" OR " & aCtrl.Tag.ToString.Split("|")(j) & " LIKE '%" & sSearch & "%'")
                                    End If
                                End If
                            Next
                            If sbPortionFilter.Length > 0 Then
                                If aCtrl.Tag.ToString.Split("|").Length > 1 Then sbPortionFilter.Append(")")
                                If sbFilter.Length = 0 Then
                                    sbFilter.Append(sbPortionFilter.ToString)
                                Else
                                    sbFilter.Append(" AND " & sbPortionFilter.ToString)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' An empty builder yields an empty filter string, which shows all rows.
            gvMain.ActiveFilterString = sbFilter.ToString
            gvMain.BestFitColumns()
            gvMain.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Opens the settings dialog and compares the client-selector and prior-owners flags before and
    ''' after, reloading data only if one changed; LoadDataGrid always runs so the new column list
    ''' takes effect.
    ''' </summary>
    Private Sub pbGear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbGear.Click
        Dim SearchConfig As New frmConfigureOwnerSearch(Me.TopLevelControl.Name)
        Dim bOldValueClientSelector As Boolean = mOSSettings.ShowClientSelector
        Dim bOldValuePriorOwners As Boolean = mOSSettings.ShowPriorOwners
        If SearchConfig.ShowDialog() = DialogResult.OK Then
            'New Search Criteria has already been saved by the ConfigureSearch form
            mOSSettings = SearchConfig.Settings
            gcMain.Text = "Loading data.  Please wait..."

            ConfigureSearchArea()
            ' Turning the selector on takes the client from the combo's current value, which may
            ' be a Client object or a plain integer ID.
            If mOSSettings.ShowClientSelector <> bOldValueClientSelector Then
                If mOSSettings.ShowClientSelector = False Then
                    ClientID = 0
                Else
                    If cboClients.EditValue IsNot Nothing Then
                        If TypeOf cboClients.EditValue Is Client Then
                            ClientID = CType(cboClients.EditValue, Client).ClientID
                        ElseIf TypeOf cboClients.EditValue Is Integer Then
                            ClientID = CInt(cboClients.EditValue)
                        End If
                    End If
                End If

                LoadData()
            End If
            If mOSSettings.ShowPriorOwners <> bOldValuePriorOwners Then
                LoadData()
            End If

            LoadDataGrid()

            gcMain.Text = ""
            Search()
        End If
    End Sub

    ''' <summary>
    ''' Places boxes on a grid of 106-pixel slots (100 wide plus a 6 gap) from left 11, with the
    ''' client combo taking the first three slots. E.g. Width 660 gives Int(638 / 106) = 6 columns;
    ''' with the selector on, boxes 0-2 fill slots 3-5 and box 3 wraps to row 1, column 0, at top 25
    ''' + 43 = 68.
    ''' </summary>
    Public Sub ConfigureSearchArea()
        If Me.TopLevelControl IsNot Nothing Then
            'Visible & Tab Stops


            Dim iSBIndex As Integer = 0
            Dim iTopRow As Integer = 0
            Dim bFirstBoxInRow As Boolean = False
            Dim iMaxRow As Integer = 1
            Dim iLeftStartIndex As Integer = 0
            Dim iIndex As Integer
            Dim iNumberOfColumns As Integer = Int((Me.Width - 22) / (100 + 6))
            FirstControl = Nothing

            If mOSSettings Is Nothing Then
                mOSSettings = New OwnerSearchSettings(Me.TopLevelControl.Name)
            End If

            If mOSSettings.ShowClientSelector Then
                iLeftStartIndex = 3
                lblSelectClient.Visible = True
                cboClients.Visible = True
                cboClients.TabIndex = 0
                If cboClients.Properties.DataSource Is Nothing Then
                    LoadClients(0)
                End If
                FirstControl = cboClients
                'Clients aren't in the search area
                If mOSSettings.SearchBoxList.Contains("Client") Then mOSSettings.SearchBoxList.Remove("Client")
            Else
                iLeftStartIndex = 0
                lblSelectClient.Visible = False
                cboClients.Visible = False
            End If

            'Hide all the search boxes
            Dim aCtrl As Control
            For Each aCtrl In pnlAR.Controls
                ' Relies on paired names: txtX and lblX both reduce to X, which must match a
                ' SearchBoxList entry for the pair to stay visible.
                If (TypeOf (aCtrl) Is TextBox Or TypeOf (aCtrl) Is Label Or TypeOf (aCtrl) Is DevExpress.XtraEditors.TextEdit Or TypeOf (aCtrl) Is DevExpress.XtraEditors.LabelControl) And aCtrl.Name <> "lblSelectClient" And aCtrl.Name <> "lblRows" And aCtrl.Name <> "cboClients" Then
                    If mOSSettings.SearchBoxList.Contains(aCtrl.Name.Replace("txt", "").Replace("lbl", "")) = False Then
                        aCtrl.Visible = False
                    End If
                End If
            Next

            For Each sSearchBox As String In mOSSettings.SearchBoxList
                ' Each list entry needs both a txt and a lbl control of that name on the panel.
                Dim txt As DevExpress.XtraEditors.TextEdit = pnlAR.Controls.Item("txt" & sSearchBox)
                Dim lbl As DevExpress.XtraEditors.LabelControl = pnlAR.Controls.Item("lbl" & sSearchBox)
                iSBIndex = mOSSettings.SearchBoxList.IndexOf(sSearchBox)
                ' Slots left of the last column stay on the top row; later ones wrap by row and
                ' column from their absolute slot number.
                If iSBIndex < iNumberOfColumns - iLeftStartIndex Then
                    txt.Top = 25
                    txt.Left = 11 + ((iSBIndex + iLeftStartIndex) * 106)
                    lbl.Top = 9
                    lbl.Left = 11 + ((iSBIndex + iLeftStartIndex) * 106)
                Else
                    bFirstBoxInRow = True
                    ' Math.Max keeps the divisor at least 1 when the control is narrower than one
                    ' slot, putting each box on its own row.
                    Dim iRow As Integer = (iSBIndex + iLeftStartIndex) \ Math.Max(iNumberOfColumns, 1)
                    Dim iCol As Integer = (iSBIndex + iLeftStartIndex) Mod Math.Max(iNumberOfColumns, 1)
                    If iRow > iMaxRow Then iMaxRow = iRow
                    txt.Top = 25 + (43 * iRow)
                    txt.Left = 11 + (iCol * 106)
                    lbl.Top = 9 + (43 * iRow)
                    lbl.Left = 11 + (iCol * 106)
                End If
                If FirstControl Is Nothing Then
                    FirstControl = txt
                End If
                ' Offset by one so the client combo, at TabIndex 0, comes first.
                txt.TabIndex = iSBIndex + 1

                lbl.Visible = True
                txt.Visible = True
            Next

            ' iMaxRow starts at 1, so any wrap gives at least 100; each further row adds 43, e.g.
            ' iMaxRow 2 gives 143. One row gives 64.
            If bFirstBoxInRow Then
                pnlAR.Height = 100 + ((iMaxRow - 1) * 43)
            Else
                pnlAR.Height = 100 - 36
            End If
            pnlAR.Refresh()

            If FirstControl IsNot Nothing Then
                FirstControl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds a two-column table of active clients, showing Name and using the hidden ClientID as
    ''' the value; setting a value raises EditValueChanged and so reloads data.
    ''' </summary>
    Private Sub LoadClients(ByVal SelectedClientID As Integer)
        cboClients.Properties.DataSource = Nothing

        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ClientID", GetType(Integer)))
        dt.Columns.Add(New DataColumn("Name", GetType(String)))
        dt.AcceptChanges()

        For Each oClient As Client In Globals.gCore.Clients
            If oClient.IsActive Then
                Dim dr As DataRow
                dr = dt.NewRow
                dr.Item("ClientID") = oClient.ClientID
                dr.Item("Name") = oClient.Name
                dt.Rows.Add(dr)

            End If
        Next

        dt.AcceptChanges()

        cboClients.Properties.DataSource = dt
        cboClients.Properties.DisplayMember = "Name"
        cboClients.Properties.ValueMember = "ClientID"
        cboClients.Properties.PopulateColumns()
        cboClients.Properties.Columns("ClientID").Visible = False
        If SelectedClientID > 0 Then
            cboClients.EditValue = SelectedClientID
        End If

    End Sub

    ''' <summary>
    ''' Sets the combo by ID, which triggers a reload for that client through EditValueChanged; zero
    ''' or negative clears the choice.
    ''' </summary>
    Public Sub FindClient(ByVal ClientID As Integer)
        If ClientID > 0 Then
            cboClients.EditValue = ClientID
        Else
            cboClients.EditValue = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected row is reported.
    ''' </summary>
    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.DoubleClick
        If gvMain.SelectedRowsCount > 0 Then
            RaiseEvent ContactSelected(CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), System.Data.DataRowView).Row)
        End If
    End Sub

    Private Sub gvMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.GotFocus
        gvMain.OptionsSelection.EnableAppearanceFocusedRow = True
    End Sub

    Private Sub gvMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvMain.KeyUp
        If bEnterHandled Then
            bEnterHandled = False
            e.Handled = True
        Else
            If e.KeyCode = Windows.Forms.Keys.Enter And gvMain.SelectedRowsCount > 0 Then
                RaiseEvent ContactSelected(CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), System.Data.DataRowView).Row)
                bEnterHandled = True
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ClientChanged is raised before ClientID and the grid update, so handlers still see the old
    ''' data. The reload then runs LoadData, LoadDataGrid and Search in order, so the current box
    ''' texts apply to the new rows.
    ''' </summary>
    Private Sub cboClients_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboClients.EditValueChanged
        RaiseEvent ClientChanged()

        If mOSSettings.ShowClientSelector And cboClients.EditValue IsNot Nothing Then
            If TypeOf cboClients.EditValue Is Client Then
                ClientID = CType(cboClients.EditValue, Client).ClientID
            ElseIf TypeOf cboClients.EditValue Is Integer Then
                ClientID = CInt(cboClients.EditValue)
            Else
                ' Any other value type falls back to no client.
                ClientID = 0
            End If
        Else
            ClientID = 0
        End If
        gcMain.Text = "Loading data.  Please wait..."
        LoadData()
        LoadDataGrid()
        Search()

    End Sub

    ''' <summary>
    ''' Box layout depends on the control's width, so it is recomputed on each resize.
    ''' </summary>
    Private Sub ucSearchOwner_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ConfigureSearchArea()
    End Sub

    ''' <summary>
    ''' Reruns the layout, which ends by focusing FirstControl.
    ''' </summary>
    Public Sub FocusControl()
        ConfigureSearchArea()
    End Sub

    Private Sub gvMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.LostFocus
        gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
    End Sub

    ''' <summary>
    ''' Tries the file for the extra view string, then the default name; with an empty extra string
    ''' both names match. Errors are written to the console and leave the current layout as it is.
    ''' </summary>
    Public Sub LoadViewSettings()

        'Read user settings for grid layout
        Try

            If gvMain IsNot Nothing Then
                Dim xmlPathName As String = ""
                Dim xmlFileName As String = ""
                Dim sExtraViewSettingString As String = ""
                GetViewName(xmlPathName, xmlFileName, sExtraViewSettingString)
                If Directory.Exists(xmlPathName) AndAlso Not File.Exists(xmlPathName & xmlFileName) Then
                    GetViewName(xmlPathName, xmlFileName, "")
                End If
                If Directory.Exists(xmlPathName) AndAlso File.Exists(xmlPathName & xmlFileName) Then
                    gvMain.RestoreLayoutFromXml(xmlPathName & xmlFileName)
                End If
            End If

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the settings folder if needed and writes the layout. The extra default copy is
    ''' written only for a non-empty extra string and only when missing; here that string is empty,
    ''' so one file is written.
    ''' </summary>
    Public Sub SaveViewSettings()

        'Save user settings for grid layout
        Try

            If gvMain IsNot Nothing Then
                Dim xmlPathName As String = ""
                Dim xmlFileName As String = ""
                Dim sExtraViewSettingString As String = ""
                GetViewName(xmlPathName, xmlFileName, sExtraViewSettingString)
                If Not Directory.Exists(xmlPathName) Then
                    Directory.CreateDirectory(xmlPathName)
                End If
                If Directory.Exists(xmlPathName) Then
                    gvMain.SaveLayoutToXml(xmlPathName & xmlFileName)
                End If

                'Also save a default
                If sExtraViewSettingString <> "" Then
                    GetViewName(xmlPathName, xmlFileName, "")
                    If Not File.Exists(xmlPathName & xmlFileName) Then
                        gvMain.SaveLayoutToXml(xmlPathName & xmlFileName)

                    End If
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds e.g. &lt;AppData&gt;\Caliber\ViewSettings\ plus ucSearchOwner_gvMain_ViewSettings.xml
    ''' when the extra string is empty; a non-empty one is inserted before _ViewSettings.xml.
    ''' </summary>
    Private Sub GetViewName(ByRef sPathName As String, ByRef sFileName As String, ByVal sExtraViewSettingString As String)

        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & mViewSettingsFolder & "\ViewSettings\"
        Dim xmlFileNameEnd As String = "_ViewSettings.xml"
        Dim xmlFileName As String = String.Format("{0}_{1}{2}{3}", "ucSearchOwner", "gvMain", sExtraViewSettingString, xmlFileNameEnd)

        sPathName = path
        sFileName = xmlFileName

    End Sub

    ''' <summary>
    ''' When passed Nothing, fills the reference with this control's immediate parent.
    ''' </summary>
    Private Sub GetParent(ByRef oPrnt As Object)
        Try
            If oPrnt Is Nothing Then
                oPrnt = Me.Parent
            Else
                If Not TypeOf (oPrnt) Is Form And Not TypeOf (oPrnt) Is DevExpress.XtraEditors.XtraForm And Not TypeOf (oPrnt) Is UserControl Then
                    GetParent(oPrnt)
                End If
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Saves the layout each time the user moves a column, but not during loading.
    ''' </summary>
    Private Sub gvMain_ColumnPositionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvMain.ColumnPositionChanged
        If Not bIsLoading Then SaveViewSettings()
    End Sub
End Class
