' Loads the violation viewer's saved options and user permissions, then fills its grid with
' violation rows. LoadSettings copies the options held in vs onto menu items and toolbar buttons.
' It calls LoadPermissions to enable the editing commands by role, and EnableMassAdvance to read a
' database setting. LoadViolations records the current unit, group, client and division IDs, runs
' the background worker behind a modal status form, then reorders the returned table's columns,
' binds a newest-first view, styles each grid column and, in bulk print mode, pre-ticks printable
' rows. The form fields bIsLoading, bLoadCancelled, dsV and dTable carry state between these
' steps.
Imports System.ComponentModel
Imports Alerts
Imports APApplicationLayer
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub LoadSettings()
        ' Every method here follows the same timing pattern: Enter on entry, Fault plus rethrow on
        ' an exception, and Log with the stopwatch's elapsed milliseconds in Finally, so the
        ' timing is logged whether the body succeeds or fails.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("LoadSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Violation Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Subscribes UpdateViolation to the factory's ViolationSaved event so this viewer
            ' hears about violations saved elsewhere.
            AddHandler EventFactory.Factory.ViolationSaved, AddressOf UpdateViolation
            sbMain.Caption = ""
            sbMain2.Caption = ""
            bSuppressLoad = False
            ' Permissions are applied before the settings, so the Enabled state of tsmiMassAdvance
            ' comes from the user's role while its Visible state is set separately at the end from
            ' the database flag.
            LoadPermissions()
            ShowGridLinesToolStripMenuItem.Checked = vs.ShowGrid
            tsbShowGridLines.Down = vs.ShowGrid
            AutoLoadToolStripMenuItem1.Checked = vs.AutoLoad
            tsbAutoLoad.Down = vs.AutoLoad
            ' The home-level auto-load option only matters when auto-load is on, so when auto-load
            ' is off the item is both disabled and unchecked rather than keeping a stale tick.
            If AutoLoadToolStripMenuItem1.Checked Then
                AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
                AutoLoadAtHomeLevelToolStripMenuItem.Checked = vs.ExcludeHomeFromAutoLoad
            Else
                AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
                AutoLoadAtHomeLevelToolStripMenuItem.Checked = False
            End If
            AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Checked = vs.IncludeClosedItemsFromBulkPrint
            BulkPrintModeToolStripMenuItem.Checked = vs.BulkPrintMode
            tsbBulkPrint.Down = vs.BulkPrintMode
            ' The run-bulk-print button is usable only while bulk print mode is on.
            tsbRunBulkPrint.Enabled = vs.BulkPrintMode
            SortByNameToolStripMenuItem.Checked = vs.SortByStreetName
            tsmiMassAdvance.Visible = EnableMassAdvance()
            ' Clears the loading flag once all controls reflect the stored settings.
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault((GetType(frmDXViolationViewer).GetMethod("LoadSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing)), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("LoadSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Function EnableMassAdvance() As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("EnableMassAdvance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Violation Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim sErrorString As String = ""
                Dim d As New DataSet
                Dim alP As New ArrayList
                ' Asks the GetSettingValue procedure for the single setting named
                ' EnableMassAdvance.
                alP.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, "EnableMassAdvance", "@SettingName", ParameterDirection.Input, 0))
                ' On a failed call the procedure's error text is shown as a warning and the
                ' feature is treated as off.
                If Not DT.ExecuteSPFill("[GetSettingValue]", alP.ToArray(GetType(System.Data.OleDb.OleDbParameter)), "result", d, sErrorString) Then
                    MessageBox_THREADSAFE(Me, sErrorString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If

                ' Returns True as soon as any returned row's SettingValue equals "1"; no rows, or
                ' only other values, fall through to False.
                For Each dro As DataRow In d.Tables("result").Rows
                    If sNull(dro("SettingValue"), 0, True) = "1" Then
                        Return True
                    End If
                Next
            Catch ex As Exception
                ' Any other failure while reading the setting is shown to the user and also
                ' treated as off, so a database problem hides mass advance instead of stopping the
                ' form.
                MessageBox_THREADSAFE(Me, ex.ToString, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try

            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault((GetType(frmDXViolationViewer).GetMethod("EnableMassAdvance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing)), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("EnableMassAdvance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function


    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Violation Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Users without the Manage Violations role become read-only: delete, new and mass
            ' advance are disabled, and enabled otherwise.
            If gUsr.CheckRoleProperty("Manage Violations") Then bReadOnly = False Else bReadOnly = True

            If bReadOnly = True Then
                tsbDelete.Enabled = False
                tsbNew.Enabled = False
                tsmiMassAdvance.Enabled = False
            Else
                tsbDelete.Enabled = True
                tsbNew.Enabled = True
                tsmiMassAdvance.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault((GetType(frmDXViolationViewer).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing)), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    'progress dialog

    Private Sub LoadViolations(ManualLoad As Boolean)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("LoadViolations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "Toolboxes.Violation Viewer", New Object() {ManualLoad}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Exceptions raised during loading are caught and logged by the inner Catch, so they
            ' never reach the rethrow below.
            Try
                Try
                    ' Remembers whether the home dashboard is current; an error while reading
                    ' these values is ignored so loading can still proceed.
                    mAtHome = (gCore.CurrentDashboard Is fMain.uAdmin.uHome)
                    mExcludeAutoLoad = vs.ExcludeHomeFromAutoLoad
                Catch ex As Exception
                End Try
                ' Without the tree view there is nothing to load, so the method returns early;
                ' Finally still logs the timing.
                If fMain.uAdmin.fTV Is Nothing Then Exit Sub

                ' Each scope ID falls back to 0 when nothing of that kind is selected.
                If gCore.CurrentUnit IsNot Nothing Then UnitID = gCore.CurrentUnit.UnitID Else UnitID = 0
                If gCore.CurrentGroup IsNot Nothing Then GroupID = gCore.CurrentGroup.ID Else GroupID = 0
                If gCore.CurrentClient IsNot Nothing Then ClientID = gCore.CurrentClient.ClientID Else ClientID = 0
                If gCore.CurrentDivision IsNot Nothing Then DivisionID = gCore.CurrentDivision.DivisionID Else DivisionID = 0

                ' The grid is unbound and shows a waiting message while the new data is fetched.
                bIsLoading = True
                gcMain.DataSource = Nothing
                sbMain2.Caption = "" 'clear curernt record count
                gcMain.Text = "Loading data.  Please wait..."

                Try
                    ' Multi-row selection is on only outside bulk print mode; in bulk print mode
                    ' the colPrint checkbox column marks rows instead.
                    gvMain.OptionsSelection.MultiSelect() = Not vs.BulkPrintMode
                Catch ex As Exception
                End Try
                gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.RowSelect

                ' Unset start and end dates are replaced with the value dNull gives for Nothing.
                If vs.DateStart = Nothing Then vs.DateStart = dNull(Nothing, 0, True)
                If vs.DateEnd = Nothing Then vs.DateEnd = dNull(Nothing, 0, True)

                Try
                    ' An automatic load on the home dashboard is skipped when the user excluded
                    ' home from auto-load; a manual load always proceeds.
                    If (vs.ExcludeHomeFromAutoLoad = True) And (gCore.CurrentDashboard Is fMain.uAdmin.uHome) And (ManualLoad = False) Then
                        gcMain.DataSource = Nothing
                        bIsLoading = False
                        Exit Sub
                    End If
                Catch
                End Try

                ' The worker is created fresh for every load and supports cancellation.
                bwLoad = New System.ComponentModel.BackgroundWorker
                bwLoad.WorkerSupportsCancellation = True
                bwLoad.RunWorkerAsync()
                fStatus = New frmStatus("Downloading violation data.", True, True, False)
                ' ShowDialog blocks this thread until the status form closes, so dsV and
                ' bLoadCancelled are read only after that.
                fStatus.ShowDialog()
                If bLoadCancelled = False Then
                    'Col order

                    Dim alColOrder As New ArrayList
                    dTable = dsV.Tables("V")
                    ' Moves each display column to the index of its position in vs.DisplayColumns,
                    ' skipping names not in vs.AllColumns or not in the table. For example,
                    ' DisplayColumns {"Address", "ViolationDate"} puts Address at 0 and
                    ' ViolationDate at 1. Column names collected here later decide which grid
                    ' columns are visible.
                    For i = 0 To vs.DisplayColumns.Count - 1
                        If vs.AllColumns.Contains(vs.DisplayColumns(i).ToString) Then
                            Dim dc As DataColumn = dTable.Columns(vs.DisplayColumns(i))
                            If dc IsNot Nothing Then
                                dc.SetOrdinal(i)
                                alColOrder.Add(dc.ColumnName)
                            End If
                        End If
                    Next
                    ' Commits the table so its rows start in the Unchanged state before the grid
                    ' binds to it.
                    dTable.AcceptChanges()

                    If dTable IsNot Nothing Then
                        If dTable.Columns.Contains("colPrint") Then
                            ' The print checkbox column is forced to the front, shifting the
                            ' ordered display columns one place to the right.
                            dTable.Columns("colPrint").SetOrdinal(0)
                            dTable.AcceptChanges()
                        End If
                    End If

                    ' The view is over the rows of dTable, so checkbox edits made
                    ' through the grid land in those rows. Rows are shown newest ViolationDate
                    ' first.
                    Dim dv As DataView = New DataView(dTable, "", "ViolationDate DESC", DataViewRowState.CurrentRows)
                    gcMain.DataSource = dv

                    ' Only these fields are offered in the grid's column customization form.
                    Dim sBodyFields() As String = {"UnitAccountNumber", "HearingDate", "NextFineAmount", "ViolationNumber", "TemplateName", "StatusText", "ClientName", "DisplayName", _
                                                   "Address", "CategoryName", "ItemName", "Inspector", "RequiredAction", "MostRecentNote", "AllNotes", "GroupName", "LastVActionPerson", "DriveOrder", _
                                                   "LotNumber", "UnitNumber", "NextActionDateString", "LastVActionDate", "ViolationDate", "DriveOrder", "PreferredLanguage"}
                    Dim sCenterAlign() As String = {"LotNumber", "UnitNumber", "StatusText", "NextActionDateString", "LastVActionDate", "ViolationDate", "colPrint", "DriveOrder"}
                    Dim sDateFormat() As String = {"ViolationDate", "NextActionDateString", "LastVActionDate"}
                    Dim sTimeFormat() As String = {"HearingDate"}
                    Dim sNoSort() As String = {"Address", "LotNumber", "UnitNumber", "NextActionDateString", "DriveOrder"}

                    ' Configures every grid column: it is visible when it was placed in
                    ' alColOrder, or when it is colPrint and bulk print mode is on.
                    For c As Integer = 0 To gvMain.Columns.Count - 1
                        With gvMain.Columns(c)
                            'If viscol correct
                            .Visible = (alColOrder.Contains(.FieldName)) Or _
                                        (.FieldName = "colPrint") And vs.BulkPrintMode
                            'customization pof
                            .OptionsColumn.ShowInCustomizationForm = sBodyFields.Contains(.FieldName)
                            'widths
                            .BestFit()
                            ' The colPrint header is a centred glyph drawn in Wingdings font, kept
                            ' narrow (24 to 32 pixels) and left editable, with sorting and
                            ' filtering turned off. Every other column gets a caption from
                            ' vs.FixHeaderText and is read-only, so the checkbox is the only
                            ' editable cell.
                            Select Case .FieldName
                                Case "colPrint"
                                    .AppearanceHeader.Font = New Font("Wingdings", 8.25, FontStyle.Regular)
                                    .AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                                    .Caption = "ü"
                                    .ToolTip = "Check All"
                                    .MinWidth = 24
                                    .MaxWidth = 32
                                    .OptionsColumn.AllowSort = DefaultBoolean.False
                                    .SortOrder = ColumnSortOrder.None
                                    .OptionsColumn.ReadOnly = False
                                    .OptionsFilter.AllowFilter = False
                                Case Else
                                    .Caption = vs.FixHeaderText(.FieldName)
                                    .OptionsColumn.ReadOnly = True
                            End Select
                            'set center align for some types
                            If sCenterAlign.Contains(.FieldName) Then
                                .AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                                .AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            End If
                            'set date format
                            If sDateFormat.Contains(.FieldName) Then
                                .DisplayFormat.FormatType = FormatType.DateTime
                                ' Date columns show month/day/four-digit year with no time part.
                                .DisplayFormat.FormatString = "M/d/yyyy"
                            End If
                            'set time format
                            If sTimeFormat.Contains(.FieldName) Then
                                .DisplayFormat.FormatType = FormatType.DateTime
                                ' The "g" standard format shows the hearing date as a short date
                                ' plus short time in the current culture.
                                .DisplayFormat.FormatString = "g"
                            End If
                            ' These columns use custom sort mode, so their order comes from the
                            ' grid's custom sort event rather than a plain value comparison.
                            If sNoSort.Contains(.FieldName) Then _
                                .SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                        End With

                    Next c
                End If
                gcMain.SetProperties()
                ' The grid text doubles as an empty-state message when no rows are shown.
                If gvMain.RowCount > 0 Then
                    gcMain.Text = ""
                Else
                    gcMain.Text = "No data to display"
                End If
                ' A cancelled load leaves the grid unbound. Otherwise the grid starts with nothing
                ' selected or focused; row handle -1 means no focused row.
                If bLoadCancelled = True Then
                    gcMain.DataSource = Nothing
                    gcMain.Refresh()
                Else
                    gvMain.ClearSelection()
                    gvMain.FocusedRowHandle = -1
                    gvMain.FocusedColumn = Nothing
                    SetFocusedRowVisibility(False)
                    gcMain.Refresh()
                End If

                'set checked as needed
                If vs.BulkPrintMode = True Then
                    ' Pre-ticks colPrint on each data row that has a template name, has Print set,
                    ' and is not Monitored, and that is either Open or Past Due or allowed through
                    ' because closed items may be bulk printed. For example, a row with a
                    ' template, Print true and status Closed stays unticked unless
                    ' IncludeClosedItemsFromBulkPrint is on. The edits go straight into the
                    ' underlying dTable rows.
                    For r = 0 To gvMain.DataRowCount - 1
                        With CType(gvMain.GetRow(r), DataRowView).Row
                            .Item("colPrint") = (sNull(.Item("TemplateName"), 0, True) <> "") And _
                                               (bNull(.Item("Print"), 0, True)) And _
                                               (sNull(.Item("StatusText"), 0, True) <> "Monitored") And _
                                               (vs.IncludeClosedItemsFromBulkPrint Or (sNull(.Item("StatusText"), 0, True) = "Open") Or (sNull(.Item("StatusText"), 0, True) = "Past Due"))
                        End With
                    Next
                End If
                ' Both flags are reset so the next load starts clean, including after a cancelled
                ' load.
                bIsLoading = False
                bLoadCancelled = False

                sbMain.Caption = ""
                ' Shows the visible row count with a plural only when needed: 1 gives "1 record",
                ' 5 gives "5 records".
                sbMain2.Caption = gvMain.RowCount & " record" & IIf(gvMain.RowCount = 1, "", "s")
            Catch ex As Exception
                ' Clears the loading flag so a failed load does not leave the form marked as
                ' loading.
                bIsLoading = False
                LoggingService.MethodTimeLogger.Fault((GetType(frmDXViolationViewer).GetMethod("LoadViolations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing)), ex)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault((GetType(frmDXViolationViewer).GetMethod("LoadViolations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing)), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("LoadViolations", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
