' A docked advanced-search toolbox: one tab per entity (Account, Client, Group, Division, Vendor),
' each with a panel of text boxes built from AdvSearchSettings. LoadData runs a stored procedure
' for the current tab and caches the DataSet in that tab's controls panel Tag. LoadDataGrid then
' binds the "Data" table to gcMain, reorders the result columns and hides the rest. Search never
' re-queries; it turns the visible text boxes into a grid filter string, scoped to the current
' group, client or division unless Global is checked. LoadForm must run first, because advSettings
' is created there and every later step reads it.
Imports System.Reflection
Public Class frmSearchAdvanced
    ''' <summary>
    ''' When True, Search returns at once without touching the filter.
    ''' </summary>
    Private bSuspendSearch As Boolean = False
    ''' <summary>
    ''' The DataSet for the current tab, shared from LoadData to LoadDataGrid; it is also the object
    ''' cached in the tab panel's Tag.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Result of the last fill in LoadData. LoadDataGrid binds data only when it is True; the
    ''' Account tab sets it True with mDS Nothing so that the grid ends up empty.
    ''' </summary>
    Private bSuccess As Boolean = False

    ''' <summary>
    ''' Created in LoadForm and replaced by the configuration dialog; LoadData, LoadDataGrid, Search
    ''' and ConfigureSearchArea all dereference it.
    ''' </summary>
    Private advSettings As Common_Objects.AdvSearchSettings
    ''' <summary>
    ''' Client passed to the Account procedure; it stays 0 when there is no current client or Global
    ''' is checked.
    ''' </summary>
    Private ClientID As Integer = 0

    ''' <summary>
    ''' Tracks whether the dock panel is expanded, so origHeight is captured only once per expand
    ''' and restored only once per collapse.
    ''' </summary>
    Private bResultsShowing As Boolean = False

    ''' <summary>
    ''' Height to restore on collapse. LoadForm seeds it with the form height, and ShowResultsArea
    ''' overwrites it with the dock panel height before growing the panel.
    ''' </summary>
    Public origHeight As Integer

    Public ReadOnly Property Settings As Common_Objects.AdvSearchSettings
        Get
            Return advSettings
        End Get
    End Property
    ''' <summary>
    ''' Set while tsbClear empties the boxes so that TextBox_TextChanged does not filter once per
    ''' cleared box.
    ''' </summary>
    Private bIsClearing As Boolean = False
    ''' <summary>
    ''' Must equal a Case label in LoadData and GoToResult ("Account", "Client", ...) for data to
    ''' load or a row to open; tab_Click derives it from the tab panel name.
    ''' </summary>
    Private curTabName As String = "Account"
    ''' <summary>
    ''' Subscribes HideResultsArea to the shared HideAdvancedSearchResults event, so other parts of
    ''' the program can collapse the results area.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler EventFactory.Factory.HideAdvancedSearchResults, AddressOf HideResultsArea
    End Sub

    ''' <summary>
    ''' Entry point; the order matters: settings first, then the default tab name, then the text
    ''' boxes, then the data for that tab.
    ''' </summary>
    Public Sub LoadForm()
        ' Every method here follows the same pattern: log entry, time the body with a Stopwatch,
        ' log and rethrow any exception, and log the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Initial collapse height, used if HideResultsArea runs before ShowResultsArea has
            ' stored the dock panel height.
            origHeight = Me.Height
            advSettings = New Common_Objects.AdvSearchSettings
            ' The default tab decides which stored procedure the first LoadData call runs.
            curTabName = advSettings.DefaultTab.Name
            ' Builds the text boxes before any data exists; their Tags are the field lists that
            ' Search later reads.
            ConfigureSearchArea()

            ' True forces a fresh query instead of reusing the panel's cached DataSet.
            LoadData(True)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Fetches or reuses the DataSet for curTabName, then always rebinds the grid. Every call shown
    ''' passes True, so the cached branch is taken only when bReload is False or the panel Tag is
    ''' still empty.
    ''' </summary>
    Private Sub LoadData(bReload As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {bReload}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' Does nothing unless the Advanced Search menu item on the main form is checked, so a
            ' hidden toolbox does not query.
            If fMain.AdvancedSearchToolStripMenuItem.Checked = True Then

                Dim tmpString As String = ""
                Dim tmpSQL As String = ""
                mDS = New DataSet
                ' Nothing assigned to an Integer gives 0, meaning "no client" for the Account
                ' procedure and for the test on the next Case.
                ClientID = Nothing
                If gCore IsNot Nothing Then
                    ' Global mode ignores the current client, so ClientID stays 0.
                    If gCore.CurrentClient IsNot Nothing And Not tsbGlobal.Checked = True Then ClientID = gCore.CurrentClient.ClientID
                End If

                ' For any other tab name, such as "AP", mDS stays the new empty DataSet and
                ' bSuccess keeps its previous value; LoadDataGrid then finds no "Data" table and
                ' leaves the grid empty.
                Select Case curTabName
                    Case "Account"
                        ' When a client selector is in use, no query runs until a client is chosen
                        ' (ClientID > 0) or Global is off and a client is current.
                        If advSettings.ShowClientSelector = False Or ClientID > 0 Then
                            ' The fresh DataSet replaces whatever was cached in the panel Tag, so
                            ' a reload discards the old results for that tab.
                            If bReload Or pnlAccount.Tag Is Nothing Then
                                tmpSQL = "EXEC LoadAdvSearchData_Contacts " & ClientID & ", " & AlmeVo.xNullFunctions.bNull(advSettings.ShowPriorOwners, 1, True) & "," & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                                bSuccess = DT.SelectFill(tmpSQL, "Data", mDS, tmpString)
                                pnlAccount.Tag = mDS
                            Else
                                mDS = pnlAccount.Tag
                            End If
                        Else
                            ' No query and no cache: bSuccess True with mDS Nothing makes
                            ' LoadDataGrid clear the grid and show 0 rows.
                            bSuccess = True
                            pnlAccount.Tag = Nothing
                            mDS = Nothing
                        End If
                    ' Client, Group and Division follow the same pattern as Account, each with its
                    ' own procedure and panel cache, but with no client gate.
                    Case "Client"
                        If bReload Or pnlClient.Tag Is Nothing Then
                            tmpSQL = "EXEC LoadAdvSearchData_Clients " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                            bSuccess = DT.SelectFill(tmpSQL, "Data", mDS, tmpString)
                            pnlClient.Tag = mDS
                        Else
                            mDS = pnlClient.Tag
                        End If

                    Case "Group"
                        If bReload Or pnlGroup.Tag Is Nothing Then
                            tmpSQL = "EXEC LoadAdvSearchData_Groups " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                            bSuccess = DT.SelectFill(tmpSQL, "Data", mDS, tmpString)
                            pnlGroup.Tag = mDS
                        Else
                            mDS = pnlGroup.Tag
                        End If
                    Case "Division"
                        If bReload Or pnlDivision.Tag Is Nothing Then
                            tmpSQL = "EXEC LoadAdvSearchData_Divisions " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                            bSuccess = DT.SelectFill(tmpSQL, "Data", mDS, tmpString)
                            pnlDivision.Tag = mDS
                        Else
                            mDS = pnlDivision.Tag
                        End If
                    ' The vendor procedure takes no parameters, so the result does not depend on
                    ' the user or client.
                    Case "Vendor"
                        If bReload Or pnlVendor.Tag Is Nothing Then
                            tmpSQL = "EXEC LoadAdvSearchData_Vendors"
                            bSuccess = DT.SelectFill(tmpSQL, "Data", mDS, tmpString)
                            pnlVendor.Tag = mDS
                        Else
                            mDS = pnlVendor.Tag
                        End If
                End Select

                ' Runs even when the cached DataSet was reused, so column order and visibility
                ' always follow the current settings.
                LoadDataGrid()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the grid to mDS's "Data" table. Columns listed in the tab's ResultsColumns are shown
    ''' in that order, and every other column stays bound but hidden, so Search can still filter on
    ''' it (for example GroupID) and the Open methods can read it (UnitID, VendorID).
    ''' </summary>
    Private Sub LoadDataGrid()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            gcMain.DataSource = Nothing

            ' Clearing the columns before binding lets the grid create columns from the new table
            ' rather than keep the previous tab's set.
            gvMain.Columns.Clear()
            gvMain.ActiveFilterString = ""

            If bSuccess Then
                ' A Tables lookup by name returns Nothing when the procedure produced no "Data"
                ' table, and the grid then stays empty.
                If mDS IsNot Nothing AndAlso mDS.Tables("Data") IsNot Nothing Then
                    gcMain.Text = "Loading data.  Please wait..."
                    ' Lets the "Loading data" text paint before the binding work blocks the UI
                    ' thread.
                    Application.DoEvents()

                    Dim dt As DataTable = mDS.Tables("Data")

                    Dim sTabName As String = curTabName
                    Dim curSearchTab = advSettings.GetTabByName(sTabName)
                    ' Only columns that exist consume an ordinal. Example: ResultsColumns {Name,
                    ' Missing, City} on table {ID, City, Name} gives Name to 0, skips Missing,
                    ' gives City to 1, and the result is {Name, City, ID}.
                    Dim ordinal As Integer = 0
                    For x = 0 To curSearchTab.ResultsColumns.Count - 1
                        ' A DataColumnCollection lookup by name returns Nothing for an absent
                        ' column, which the next test skips.
                        Dim dc As DataColumn = dt.Columns(curSearchTab.ResultsColumns(x))
                        If dc IsNot Nothing Then
                            dc.SetOrdinal(ordinal)
                            ordinal += 1
                        End If
                    Next

                    dt.AcceptChanges()

                    gcMain.DataSource = dt

                    ' Visibility is decided by name after binding, so a ResultsColumns entry that
                    ' the table lacks is simply absent.
                    For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                        col.Visible = curSearchTab.ResultsColumns.Contains(col.FieldName)
                    Next

                    ' The placeholder text is shown only when the bound table has no rows.
                    If gvMain.RowCount > 0 Then
                        gcMain.Text = ""
                    Else
                        gcMain.Text = "No data to display"
                    End If

                    gvMain.BestFitColumns()
                End If
            End If

            ' With no selection and no focused-cell highlight, the grid appears unselected until
            ' the user enters it; gvMain_GotFocus then turns the row highlight on.
            gvMain.ClearSelection()

            gvMain.OptionsSelection.EnableAppearanceFocusedCell = False

            ' Runs whether or not anything was bound, so a failed or skipped load shows "Rows =
            ' 0".
            lblRows.Text = "Rows = " & gvMain.RowCount

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Expands the hosting dock panel to 250 so the results grid is visible. It assumes that the
    ''' form's grandparent is a DockPanel, because the cast fails otherwise.
    ''' </summary>
    Private Sub ShowResultsArea()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If bResultsShowing = False Then
                ' Only the first call after a collapse records the height; a second call would
                ' otherwise store 250 as origHeight.
                Dim pnl As DevExpress.XtraBars.Docking.DockPanel = Parent.Parent
                bResultsShowing = True

                ' Captured before the resize so that HideResultsArea can return the panel to
                ' exactly this height.
                origHeight = pnl.Height

                Functions.ResizeDockPanels(pnl, 250)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the dock panel to origHeight. It is reached from the shared event, form moves,
    ''' GoToResult, panel clicks and Clear.
    ''' </summary>
    Private Sub HideResultsArea()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Any failure in the cast or the resize is swallowed here, so callers such as the move
            ' handlers never see it.
            Try
                If bResultsShowing = True Then
                    Dim pnl As DevExpress.XtraBars.Docking.DockPanel = Parent.Parent
                    ' The flag is cleared before resizing, so if the resize fails the form still
                    ' counts as collapsed and will not retry.
                    bResultsShowing = False
                    Functions.ResizeDockPanels(pnl, origHeight)
                End If
            Catch ex As Exception
            End Try


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try

    End Sub

    ''' <summary>
    ''' Full refresh: re-queries the current tab, reapplies the typed filter and expands the results
    ''' area. Nothing happens before LoadForm has created the settings.
    ''' </summary>
    Private Sub PerformSearch()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If advSettings IsNot Nothing Then
                ' The reload comes first because LoadDataGrid resets ActiveFilterString to empty;
                ' Search then puts the filter back.
                LoadData(True)
                Search(True)

                lblRows.Text = "Rows = " & gvMain.RowCount
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Enter re-queries and filters; the Down arrow moves into the grid only when there are rows,
    ''' so that keyboard users can pick a result.
    ''' </summary>
    Private Sub TextBox_KeyDown(sender As Object, e As KeyEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.KeyCode = Keys.Enter Then
                PerformSearch()
            ElseIf e.KeyCode = Keys.Down Then
                If gvMain.RowCount > 0 Then
                    gvMain.Focus()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a grid filter from the text boxes of each visible controls panel and applies it to
    ''' the data already loaded; no query runs here. Within one box the fields are ORed, and across
    ''' boxes the clauses are ANDed. bShowResults False filters without expanding the dock panel.
    ''' </summary>
    Private Sub Search(Optional bShowResults As Boolean = True)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {bShowResults}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Return inside Try still runs Finally, so the timing log is written even when the
            ' search is suspended.
            If bSuspendSearch = True Then Exit Sub

            If bShowResults Then
                ShowResultsArea()
            End If

            Dim sb As New Text.StringBuilder

            ' Each direct child of pnlControls is a per-tab panel; only visible ones take part,
            ' and their TextEdit children are the boxes ConfigureSearchArea created.
            For Each c As Control In pnlControls.Controls

                If c.Visible Then
                    For Each tc As Control In c.Controls
                        If TypeOf tc Is DevExpress.XtraEditors.TextEdit And tc.Visible = True Then
                            If tc.Tag IsNot Nothing Then
                                ' Skips empty boxes and boxes that still show their "enter ..."
                                ' NullText prompt.
                                If tc.Text <> "" And Not tc.Text = DirectCast(tc, DevExpress.XtraEditors.TextEdit).Properties.NullText Then
                                    ' Doubling single quotes keeps the typed text inside the
                                    ' quoted LIKE literal, so O'Neil becomes O''Neil.
                                    Dim s As String = tc.Text.Replace("'", "''")
                                    ' The Tag holds the box's searchable fields separated by "|",
                                    ' set from tbox.SearchableFields in ConfigureSearchArea.
                                    Dim f() As String = tc.Tag.ToString.Split("|")

                                    Dim sb1 As New Text.StringBuilder

                                    For x = 0 To f.Length - 1
                                        ' A field that is not a result column of the current tab
                                        ' is ignored, even when it is listed as searchable.
                                        If advSettings.GetTabByName(curTabName).ResultsColumns.Contains(f(x)) Then
                                            If sb1.Length = 0 Then
                                                ' The parentheses depend on how many fields the Tag
                                                ' lists, not how many matched. Tag "Name|City" with
                                                ' text ab gives "(Name LIKE '%ab%' OR City LIKE
                                                ' '%ab%')", while Tag "Name" gives "Name LIKE
                                                ' '%ab%'".
                                                If f.Length > 1 Then
                                                    sb1.Append("(")
                                                End If

                                                sb1.Append(f(x) & " LIKE '%" & s & "%'")
                                            Else
                                                sb1.Append(" OR " & f(x) & " LIKE '%" & s & "%'")
                                            End If
                                        End If
                                    Next

                                    ' A box whose fields all failed the ResultsColumns test adds
                                    ' no clause at all.
                                    If sb1.Length > 0 Then
                                        If f.Length > 1 Then
                                            sb1.Append(")")
                                        End If

                                        ' Two boxes combine like this: "(Name LIKE '%ab%' OR City
                                        ' LIKE '%ab%') AND Zip LIKE '%12%'".
                                        If sb.Length = 0 Then
                                            sb.Append(sb1.ToString)
                                        Else
                                            sb.Append(" AND " & sb1.ToString)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    ' The scope clause is added once per visible Account, Group, Client or
                    ' Division panel. It filters on a column that must exist in the loaded table,
                    ' whether or not that column is shown.
                    If tsbGlobal.Checked = False And (c.Name = "pnlAccount" Or c.Name = "pnlGroup" Or c.Name = "pnlClient" Or c.Name = "pnlDivision") Then
                        ' The priority is group, then client, then division; only the first
                        ' current one is applied. With group 7 current and the text clause above,
                        ' the result is "... AND GroupID = 7".
                        If gCore.CurrentGroup IsNot Nothing Then
                            If sb.ToString = "" Then
                                sb.Append("GroupID = " & gCore.CurrentGroup.ID)
                            Else
                                sb.Append(" AND GroupID = " & gCore.CurrentGroup.ID)
                            End If
                        ElseIf gCore.CurrentClient IsNot Nothing Then
                            If sb.ToString = "" Then
                                sb.Append("ClientID = " & gCore.CurrentClient.ClientID)
                            Else
                                sb.Append(" AND ClientID = " & gCore.CurrentClient.ClientID)
                            End If
                        ElseIf gCore.CurrentDivision IsNot Nothing Then

                            If sb.ToString = "" Then
                                sb.Append("DivisionID = " & gCore.CurrentDivision.DivisionID)
                            Else
                                sb.Append(" AND DivisionID = " & gCore.CurrentDivision.DivisionID)
                            End If
                        End If
                    End If
                End If


            Next

            ' An empty string removes all filtering, which is what Clear relies on.
            gvMain.ActiveFilterString = sb.ToString
            gvMain.BestFitColumns()
            gvMain.ClearSelection()
            Functions.AdjustColumnBestFit(gvMain)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Fires on every keystroke, so the filter is rebuilt per character against the data already
    ''' loaded, with the results area expanded.
    ''' </summary>
    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Clear empties each box in turn; this guard stops one Search per box and lets Clear
            ' run a single Search at the end.
            If bIsClearing = True Then Exit Sub
            Search()

            lblRows.Text = "Rows = " & gvMain.RowCount

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking empty space on the panels or tab strip toggles the results area: it collapses if
    ''' expanded, and expands only when there are rows to show.
    ''' </summary>
    Private Sub HideResultsControl_Click(sender As Object, e As EventArgs) Handles pnlButtons.Click, pnlControls.Click, pnlAccount.Click, pnlClient.Click, pnlDivision.Click, pnlGroup.Click, pnlVendor.Click, pnlAP.Click, pnlTabs.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If bResultsShowing = True Then
                HideResultsArea()
            Else
                If gvMain.RowCount > 0 Then
                    ShowResultsArea()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Public refresh for other code: it re-queries and refilters like PerformSearch, and also
    ''' expands the results area.
    ''' </summary>
    Public Sub Reload()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            LoadData(True)
            Search()
            lblRows.Text = "Rows = " & gvMain.RowCount

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Any change of location collapses the results area; with the Move handler below, one move may
    ''' call HideResultsArea twice, and the flag makes the second call do nothing.
    ''' </summary>
    Private Sub frmSearchAdvanced_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            HideResultsArea()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Same collapse as LocationChanged, for the Move event.
    ''' </summary>
    Private Sub frmSearchAdvanced_Move(sender As Object, e As EventArgs) Handles Me.Move
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            HideResultsArea()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Drops every cached DataSet, so the next LoadData on any tab must query again even when
    ''' bReload is False.
    ''' </summary>
    Private Sub ClearAllData()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The loop variable is typed As Panel, so every child of pnlControls must be a Panel
            ' or the cast throws.
            For Each c As Panel In pnlControls.Controls
                c.Tag = Nothing
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the tab strip and the text boxes from advSettings.Tabs. Tab names lose "/" and
    ''' spaces before the lookup, so "Rental Group" looks for tabRentalGroup and pnlRentalGroup. A
    ''' tab with no matching panel is skipped entirely.
    ''' </summary>
    Private Sub ConfigureSearchArea()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim Left As Integer = 0

            For Each tab As Common_Objects.AdvSearchSettings.SearchTab In advSettings.Tabs
                ' Visible tab panels are packed left to right from 0, so hidden tabs leave no gap.
                ' Widths 80 and 90 give Left values 0 and 80.
                Dim pnl = GetTab(tab.Name.Replace("/", "").Replace(" ", ""))

                If pnl IsNot Nothing Then
                    If tab.Visible Then
                        ' Only visible tabs get their boxes rebuilt; a hidden tab keeps whatever
                        ' boxes it had.
                        Dim pnlControls = GetControlsPanel(tab.Name.Replace("/", "").Replace(" ", ""))
                        If pnlControls IsNot Nothing Then
                            ' Old boxes are detached from both handlers before being removed from
                            ' the panel. The cast requires the panel to hold only TextEdits.
                            For Each ctrl As DevExpress.XtraEditors.TextEdit In pnlControls.Controls
                                RemoveHandler ctrl.TextChanged, AddressOf TextBox_TextChanged
                                RemoveHandler ctrl.KeyDown, AddressOf TextBox_KeyDown
                            Next

                            ' Removes the boxes without disposing them; new ones are created
                            ' below.
                            pnlControls.Controls.Clear()

                            ' Boxes are 120 wide with a 6-pixel gap, so their Left values run 7,
                            ' 133, 259 and so on, and their tab order follows the settings order.
                            Dim CurLeft As Integer = 7
                            Dim tabIdx As Integer = 0
                            For Each tbox In tab.Textboxes
                                Dim t As New DevExpress.XtraEditors.TextEdit
                                t.Name = "txt" & tbox.Name
                                t.Size = New Size(120, 20)
                                t.Properties.NullText = "enter " & tbox.Name.ToLower

                                t.Location = New Point(CurLeft, 5)
                                t.TabStop = True
                                t.TabIndex = tabIdx
                                ' Search reads this Tag with ToString and splits it on "|", so the
                                ' searchable fields must arrive in that pipe-separated form.
                                t.Tag = tbox.SearchableFields

                                pnlControls.Controls.Add(t)

                                AddHandler t.TextChanged, AddressOf TextBox_TextChanged
                                AddHandler t.KeyDown, AddressOf TextBox_KeyDown

                                tabIdx += 1
                                CurLeft = t.Right + 6
                            Next
                        End If
                        pnl.Visible = True

                        ' The local Left tracks the next free x position on the tab strip, not the
                        ' form's own Left property.
                        pnl.Left = Left

                        Left += pnl.Width

                    Else
                        ' Hiding only the tab header leaves the controls panel alone; tab_Click
                        ' decides which controls panel is visible.
                        pnl.Visible = False
                    End If
                End If
            Next


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first child of pnlControls named "pnl" plus the name, compared
    ''' case-insensitively, or Nothing. Every child must be a Panel because of the typed loop.
    ''' </summary>
    Private Function GetControlsPanel(name As String) As Panel
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {name}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim r As Panel = Nothing

            For Each p As Panel In pnlControls.Controls
                ' Both sides are lowercased, so "Client" matches a panel named pnlCLIENT.
                If p.Name.ToLower = "pnl" & name.ToLower Then
                    r = p
                    Exit For
                End If
            Next

            Return r
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as GetControlsPanel, but with the "tab" prefix in pnlTabs, which holds the tab
    ''' header panels.
    ''' </summary>
    Private Function GetTab(name As String) As Panel
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {name}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim r As Panel = Nothing

            For Each p As Panel In pnlTabs.Controls
                If p.Name.ToLower = "tab" & name.ToLower Then
                    r = p
                    Exit For
                End If
            Next

            Return r
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Function
    ''' <summary>
    ''' A non-negative handle means a data row has focus rather than a group or header row. Opening
    ''' then reads the first selected row.
    ''' </summary>
    Private Sub gvMain_DoubleClick(sender As Object, e As EventArgs) Handles gvMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Double-clicking empty grid space leaves the handle negative, so nothing opens.
            If gvMain.FocusedRowHandle >= 0 Then
                GoToResult()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' The focused-row highlight is shown only while the grid has focus; LostFocus turns it off
    ''' again.
    ''' </summary>
    Private Sub gvMain_GotFocus(sender As Object, e As EventArgs) Handles gvMain.GotFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            gvMain.OptionsSelection.EnableAppearanceFocusedRow = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' KeyUp is used, not KeyDown, so the Enter press from TextBox_KeyDown that moved focus here is
    ''' not seen as a second Enter.
    ''' </summary>
    Private Sub gvMain_KeyUp(sender As Object, e As KeyEventArgs) Handles gvMain.KeyUp
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Enter with at least one selected row opens it; the Open methods read
            ' GetSelectedRows(0).
            If gvMain.SelectedRowsCount > 0 And e.KeyCode = Keys.Enter Then
                GoToResult()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub


    ''' <summary>
    ''' Collapses the results area first, then opens the selected row according to curTabName. Each
    ''' tree-based dashboard then gets focus on the main form. A tab name with no Case, such as
    ''' "AP", does nothing after the collapse.
    ''' </summary>
    Private Sub GoToResult()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            HideResultsArea()

            Select Case curTabName
                Case "Account"
                    OpenAccountDashboard()
                    fMain.uAdmin.uAcct.Focus()
                Case "Client"
                    OpenClientDashboard()
                    fMain.uAdmin.uClient.Focus()
                Case "Group"
                    OpenGroupDashboard()
                    fMain.uAdmin.uGroup.Focus()
                ' Rental groups are opened through the group tree key; see
                ' OpenRentalGroupDashboard.
                Case "RentalGroup"
                    OpenRentalGroupDashboard()
                    fMain.uAdmin.uRentalGroup.Focus()
                Case "Division"
                    OpenDivisionDashboard()
                    fMain.uAdmin.uDiv.Focus()
                ' Vendors open in a separate window rather than a main-form dashboard, so there is
                ' no Focus call.
                Case "Vendor"
                    OpenVendor()
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Reads VendorID from the first selected row and opens the vendor management window for it,
    ''' passing the current user and the vendor-insurance setting.
    ''' </summary>
    Private Sub OpenVendor()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim vID As Integer = AlmeVo.xNullFunctions.iNull(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row("VendorID"), 0, True)
            Dim f As New AP___Vendor_Management.frmDXMain(vID, SharedObjects.Globals.gUsr, Globals.gMgmtCO.TrackVendorInsurance)
            f.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Selects the division's node in the main tree by key "D:" plus the id, so DivisionID 42
    ''' becomes "D:42"; selecting the node is what shows the dashboard.
    ''' </summary>
    Public Sub OpenDivisionDashboard()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim divID As Integer = AlmeVo.xNullFunctions.iNull(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row("DivisionID"), 0, True)

            ' If no node has that key, whatever GetNodeFromKey returns is still assigned to
            ' SelectedNode.
            fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("D:" & divID)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' The same tree lookup as divisions, with the "G:" prefix on GroupID.
    ''' </summary>
    Public Sub OpenGroupDashboard()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim groupid As Integer = AlmeVo.xNullFunctions.iNull(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row("GroupID"), 0, True)


            fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("G:" & groupid)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Rental groups share the group key scheme: both read the GroupID column and look up "G:" plus
    ''' the id.
    ''' </summary>
    Public Sub OpenRentalGroupDashboard()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' The rental-group row must therefore carry its id in a column named GroupID.
            Dim rentalGroupId As Integer = AlmeVo.xNullFunctions.iNull(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row("GroupID"), 0, True)

            fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("G:" & rentalGroupId)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' The same tree lookup with the "C:" prefix on ClientID, so ClientID 5 becomes "C:5".
    ''' </summary>
    Public Sub OpenClientDashboard()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim clientid As Integer = AlmeVo.xNullFunctions.iNull(DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row("ClientID"), 0, True)

            fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & clientid)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Makes the row's unit current and opens the account dashboard. When the unit is not loaded
    ''' yet, its group's unit stubs are loaded and the lookup is retried once.
    ''' </summary>
    Public Sub OpenAccountDashboard()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim dr As DataRow = DirectCast(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row

            ' Cleared first, so a failed lookup leaves no unit current rather than the previously
            ' selected one.
            gCore.CurrentUnit = Nothing

            Dim accountID As Integer = AlmeVo.xNullFunctions.iNull(dr("UnitID"), 0, True)
            Dim groupID As Integer = AlmeVo.xNullFunctions.iNull(dr("GroupID"), 0, True)

            gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, accountID)
            ' Second attempt: loads the stubs for the row's GroupID, then repeats the same lookup.
            If gCore.CurrentUnit Is Nothing Then
                Dim currentGroup As Common_Objects.Group = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, groupID)
                gCore.Units.LoadStubs(currentGroup, "")
                gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, accountID)
            End If
            ' The dashboard opens only for a non-zero UnitID, even if a unit became current.
            If accountID <> 0 Then
                fMain.uAdmin.OpenAccountDashboard()
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
    ''' <summary>
    ''' Switches tabs from a label click: the label's parent tab panel "tabX" shows pnlX, sets
    ''' curTabName to "X" and highlights that header. No data loads here; the grid stays empty until
    ''' a search, reload or Global toggle.
    ''' </summary>
    Private Sub tab_Click(sender As Object, e As EventArgs) Handles lblAP.Click, lblVendor.Click, lblDivision.Click, lblGroup.Click, lblClient.Click, lblAccount.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            For Each p As Control In pnlControls.Controls
                If TypeOf p Is Panel Then
                    ' The comparison is lowercased, so tabClient shows pnlclient or pnlClient;
                    ' every other controls panel is hidden.
                    p.Visible = DirectCast(p, Panel).Name.ToLower = "pnl" & DirectCast(DirectCast(sender, Label).Parent, Panel).Name.ToLower.Replace("tab", "")
                    ' Replace is case-sensitive on the unlowered name, so the tab panel must be
                    ' named "tab" plus the exact Case label, for example tabAccount giving
                    ' "Account".
                    curTabName = DirectCast(DirectCast(sender, Label).Parent, Panel).Name.Replace("tab", "")

                    ' The unbind raises DataSourceChanged, which resets the row label to the empty
                    ' grid's count.
                    gcMain.DataSource = Nothing

                End If
            Next

            ' The selected header turns IndianRed with white text and all others turn light gray;
            ' the typed loop requires every pnlTabs child to be a Panel.
            Dim pnlSelected As Panel = DirectCast(sender, Label).Parent

            For Each p As Panel In pnlTabs.Controls
                If p Is pnlSelected Then
                    p.BackColor = Color.IndianRed
                    p.ForeColor = Color.White
                Else
                    p.BackColor = Color.LightGray
                    p.ForeColor = Color.Black
                End If

            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Pairs with gvMain_GotFocus so a highlighted row is seen only while the grid is active.
    ''' </summary>
    Private Sub gvMain_LostFocus(sender As Object, e As EventArgs) Handles gvMain.LostFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Global changes both the Account query (ClientID) and Search's scope clause, so the current
    ''' tab is re-queried and refiltered.
    ''' </summary>
    Private Sub tsbGlobal_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbGlobal.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            PerformSearch()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Empties every TextEdit in every controls panel, collapses the results area and reapplies a
    ''' filter that holds only the scope clause.
    ''' </summary>
    Private Sub tsbClear_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbClear.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Raised before the boxes are emptied, because each assignment fires TextChanged.
            bIsClearing = True
            pnlControls.Focus()

            HideResultsArea()

            For Each p As Control In pnlControls.Controls
                If TypeOf p Is Panel Then

                    For Each t As Control In p.Controls
                        If TypeOf t Is DevExpress.XtraEditors.TextEdit Then
                            DirectCast(t, DevExpress.XtraEditors.TextEdit).Text = Nothing
                        End If
                    Next
                End If
            Next

            ' With every box empty, the filter is only the group, client or division scope, or
            ' nothing when Global is on; False keeps the area collapsed.
            Search(False)

            lblRows.Text = "Rows = " & gvMain.RowCount

            bIsClearing = False


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' On OK, the dialog's settings replace the current ones and everything that depends on them is
    ''' rebuilt. On Cancel nothing changes.
    ''' </summary>
    Private Sub tsbConfigure_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbConfigure.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim f As New Telmevia.frmAdvSearchConfiguration(advSettings)

            If f.ShowDialog = DialogResult.OK Then

                ' curTabName is not reset here, so the current tab stays selected even if the new
                ' settings change the default tab.
                advSettings = f.Settings

                ' Cached DataSets were loaded under the old settings, so all of them are dropped,
                ' not only the current tab's.
                ClearAllData()

                ' Data is reloaded before the boxes are rebuilt; the new boxes start empty, so
                ' Search(False) applies only the scope clause.
                LoadData(True)
                ConfigureSearchArea()
                Search(False)
                lblRows.Text = "Rows = " & gvMain.RowCount

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the boxes, re-queries the current tab and applies the scope-only filter without
    ''' expanding the results area.
    ''' </summary>
    Private Sub tsbReload_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbReload.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' PerformClick raises the Clear handler first, which empties the boxes and collapses
            ' the results area before the reload.
            tsbClear.PerformClick()
            LoadData(True)
            Search(False)
            lblRows.Text = "Rows = " & gvMain.RowCount

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the row label in step whenever the grid is rebound or unbound, including the unbind in
    ''' tab_Click that shows 0.
    ''' </summary>
    Private Sub gcMain_DataSourceChanged(sender As Object, e As EventArgs) Handles gcMain.DataSourceChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Toolboxes.Advanced Search", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            lblRows.Text = "Rows = " & gvMain.RowCount
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub
End Class
