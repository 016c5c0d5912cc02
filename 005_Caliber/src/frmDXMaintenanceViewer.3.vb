' Loads maintenance problems and shows them in a DevExpress grid, driven by the viewer settings
' object vs and by what the user has selected on the current dashboard. LoadSettings subscribes to
' the maintenance-saved event, applies LoadPermissions and copies vs into the matching menu items
' and toolbar buttons. LoadData turns the selected group, client and division IDs and the vs
' filters into an EXEC LoadProblems call that fills table "P" of dsP. LoadProblems sets those IDs,
' starts a background worker behind a modal status dialog, and then reshapes table "P" into a
' sorted view. It does this only when the load was not cancelled. The shared state is vs, dsP,
' dTable, the ID fields, and the bIsLoading and bLoadCancelled flags.
Imports AlmeVo
Imports Common_Objects
Imports ControlsLib
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports ControlsLib.BMDataGridView
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports SharedObjects

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Dim"

#End Region

#Region "Form"

    Private Sub LoadSettings()
        ' Each method here follows the same pattern: it logs entry under "Toolboxes.Maintenance
        ' Viewer" and starts a stopwatch. On an exception it logs the fault and rethrows it. In
        ' Finally it logs the elapsed milliseconds, so the timing is recorded even on early exits.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("LoadSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' UpdateMaintenanceProblem runs whenever the factory raises MaintenanceSaved, and it
            ' stays attached until a matching RemoveHandler runs.
            AddHandler EventFactory.Factory.MaintenanceSaved, AddressOf UpdateMaintenanceProblem

            sbMain.Caption = ""
            sbMain2.Caption = ""

            bSuppressLoad = False

            ' Permissions are applied before the settings, so the toolbar's New and Delete states
            ' are settled during this load.
            Call LoadPermissions()

            ' Each setting is mirrored to both its menu item and its toolbar toggle, so the two
            ' controls start out in agreement.
            ShowGridLinesToolStripMenuItem.Checked = vs.ShowGrid
            tsbShowGridLines.Down = vs.ShowGrid
            AutoLoadToolStripMenuItem1.Checked = vs.AutoLoad
            tsbAutoLoad.Down = vs.AutoLoad

            ' The home-level exclusion only means something while auto-load is on, so it is
            ' enabled and checked only in that case.
            If AutoLoadToolStripMenuItem1.Checked Then
                AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
                AutoLoadAtHomeLevelToolStripMenuItem.Checked = vs.ExcludeHomeFromAutoLoad
            Else
                AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
                AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
            End If
            AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Checked = vs.IncludeClosedItemsFromBulkPrint
            BulkPrintModeToolStripMenuItem.Checked = vs.BulkPrintMode
            tsbBulkPrint.Down = vs.BulkPrintMode

            ' The run button for bulk printing is usable only while bulk print mode is on.
            tsbRunBulkPrint.Enabled = vs.BulkPrintMode
            SortByNameToolStripMenuItem.Checked = vs.SortByStreetName
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("LoadSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("LoadSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Only users whose role has "Manage Maintenance Problems" may edit; everyone else is
            ' read-only.
            If gUsr.CheckRoleProperty("Manage Maintenance Problems") Then
                bReadOnly = False
            Else
                bReadOnly = True
            End If

            ' Read-only users lose both New and Delete. Editors get Delete back, but tsbNew is
            ' left in whatever state it already had.
            If bReadOnly = True Then
                tsbDelete.Enabled = False
                tsbNew.Enabled = False
            Else
                tsbDelete.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub LoadProblems(ManualLoad As Boolean)
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("LoadProblems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {ManualLoad}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Try
                    ' The home-dashboard check is wrapped so that a failure, for example while
                    ' fMain.uAdmin is not yet set up, is ignored instead of aborting the load.
                    mAtHome = (gCore.CurrentDashboard Is fMain.uAdmin.uHome)
                    mExcludeAutoLoad = vs.ExcludeHomeFromAutoLoad
                Catch ex As Exception
                End Try

                ' Exit Try jumps past the whole loading block to the Finally, so the grid is left
                ' untouched while fTV does not exist.
                If fMain.uAdmin.fTV Is Nothing Then Exit Try

                ' Each level with nothing selected becomes 0. LoadData passes GroupID, ClientID
                ' and DivisionID into the stored procedure call.
                If Not gCore.CurrentUnit Is Nothing Then
                    UnitID = gCore.CurrentUnit.UnitID
                Else
                    UnitID = 0
                End If
                If Not gCore.CurrentGroup Is Nothing Then
                    GroupID = gCore.CurrentGroup.ID
                Else
                    GroupID = 0
                End If
                If Not gCore.CurrentClient Is Nothing Then
                    ClientID = gCore.CurrentClient.ClientID
                Else
                    ClientID = 0
                End If
                If Not gCore.CurrentDivision Is Nothing Then
                    DivisionID = gCore.CurrentDivision.DivisionID
                Else
                    DivisionID = 0
                End If

                ' The grid is unbound and shows a waiting message while the data downloads.
                bIsLoading = True
                gcMain.DataSource = Nothing
                sbMain2.Caption = ""
                gcMain.Text = "Loading data.  Please wait..."


                Try
                    ' Row multi-select is turned off in bulk print mode, where the editable
                    ' colPrint check column carries the user's choice instead.
                    gvMain.OptionsSelection.MultiSelect = Not vs.BulkPrintMode
                Catch ex As Exception

                End Try

                gvMain.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.RowSelect

                ' An unset start or end date (Date.MinValue) is passed through dNull before the
                ' dates are used in the LoadData call.
                If vs.DateStart = Date.MinValue Then
                    vs.DateStart = dNull(Nothing)
                End If
                If vs.DateEnd = Date.MinValue Then
                    vs.DateEnd = dNull(Nothing)
                End If

                Try
                    ' (A AndAlso B) And Not C: an automatic load on the home dashboard is skipped
                    ' when the user excludes home from auto-load, but a manual load still runs.
                    ' Exit Sub still passes through the Finally logging.
                    If vs.ExcludeHomeFromAutoLoad AndAlso gCore.CurrentDashboard Is fMain.uAdmin.uHome And Not ManualLoad Then
                        gcMain.DataSource = Nothing
                        bIsLoading = False
                        Exit Sub
                    End If
                Catch ex As Exception

                End Try
                ' A fresh worker is created for each load, and it allows cancellation.
                bwLoad = New System.ComponentModel.BackgroundWorker

                bwLoad.WorkerSupportsCancellation = True
                bwLoad.RunWorkerAsync()

                fStatus = New frmStatus("Downloading maintenance data.", True, True, False)

                ' ShowDialog is modal, so the code below runs only after the status dialog closes,
                ' and only then are bLoadCancelled and dsP inspected.
                fStatus.ShowDialog()

                If Not bLoadCancelled AndAlso dsP.Tables("P") IsNot Nothing Then
                    dTable = dsP.Tables("P")
                    If Not dTable Is Nothing Then

                        ' Adds a text column holding the enum member name for each RequestedBy
                        ' value. A null RequestedBy gives an empty string. Columns.Add throws if
                        ' the table already has a column with this name.
                        Dim cRequestedByString As New DataColumn("colRequestedByString") With {
                            .Caption = "Requested By",
                            .DataType = GetType(String)
                        }
                        dTable.Columns.Add(cRequestedByString)
                        dTable.AcceptChanges()
                        Dim sRequestedByString As String
                        For Each r As DataRow In dTable.Rows
                            sRequestedByString = ""
                            If Not r.IsNull("RequestedBy") Then
                                Dim iRequestedBy As AlmeVo.Enums.RequestedBy = CType(r("RequestedBy"), AlmeVo.Enums.RequestedBy)
                                sRequestedByString = iRequestedBy.ToString
                            End If
                            r("colRequestedByString") = sRequestedByString
                            r.AcceptChanges()
                        Next
                        dTable.AcceptChanges()
                    End If

                    ' Moves each display column listed in vs.DisplayColumns to the ordinal of its
                    ' position in that list and records its name in vList. For example,
                    ' DisplayColumns {"UnitNumber","ProblemDate"} puts UnitNumber at 0 and
                    ' ProblemDate at 1. Entries missing from AllColumns or from the table are
                    ' skipped, but they still use up their index.
                    Dim vList As New ArrayList
                    Dim c As DataColumn
                    For i As Integer = 0 To vs.DisplayColumns.Count - 1
                        If vs.AllColumns.Contains(vs.DisplayColumns(i).ToString) Then
                            c = dTable.Columns(vs.DisplayColumns(i))
                            If Not c Is Nothing Then
                                c.SetOrdinal(i)
                                vList.Add(c.ColumnName)
                            End If
                        End If
                    Next
                    dTable.AcceptChanges()

                    ' colPrint is moved to the front after the reordering above, so it always ends
                    ' up as the first data column.
                    If dTable IsNot Nothing Then
                        If dTable.Columns.Contains("colPrint") Then
                            dTable.Columns("colPrint").SetOrdinal(0)
                            dTable.AcceptChanges()
                        End If
                    End If
                    Dim dv As DataView
                    ' Newest first.
                    dv = New DataView(dTable, "", "ProblemDate DESC", DataViewRowState.CurrentRows)
                    gcMain.DataSource = dv

                    ' Only fields named in sHAlign are offered in the column customization form;
                    ' every other column stays out of the chooser.
                    Dim sHAlign() As String = New String() {"LotNumber", "UnitNumber", "ClientName", "StatusText", "ProblemDate", "MaintenanceType",
                                                                            "CategoryName", "ItemName", "WorkOrderNumber", "DisplayName", "Address", "TemplateName",
                                                                            "Description", "GroupName", "DeadLineDateString", "Inspector", "MostRecentNote",
                                                                            "AllNotes", "UnitAddress", "AssignedToName", "CommonArea", "Invoiced", "Vendor", "colRequestedByString"}
                    Dim sCenterAlign() As String = New String() {"LotNumber", "UnitNumber", "StatusText", "NextActionDateString", "LastVActionDate", "ViolationDate", "colPrint", "DriveOrder"}
                    Dim sDateFormats() As String = New String() {"ProblemDate", "DeadlineDateString", "DeadlineDate"}
                    Dim sSortModes() As String = New String() {"UnitAddress",
"LotNumber",
"UnitNumber",
"DeadlineDateString",
"DriveOrder"}

                    Dim col As DevExpress.XtraGrid.Columns.GridColumn

                    Dim c_ As Integer
                    ' Column visibility is recomputed on each load: a column is shown if it is in
                    ' vList, and colPrint is also shown in bulk print mode.
                    For c_ = 0 To gvMain.Columns.Count - 1
                        col = CType(gvMain.Columns(c_), DevExpress.XtraGrid.Columns.GridColumn)
                        col.Visible = vList.Contains(col.FieldName) _
                                Or (col.FieldName = "colPrint" And vs.BulkPrintMode = True)
                        col.OptionsColumn.ShowInCustomizationForm = sHAlign.Contains(col.FieldName)
                        col.BestFit()


                        ' The colPrint header uses the Wingdings font, so its one-character
                        ' caption draws as a symbol. The column is kept narrow, unsorted and
                        ' unfiltered. It is the only column left editable; every other column is
                        ' captioned by vs.FixHeaderText and made read-only.
                        If col.FieldName = "colPrint" Then
                            col.AppearanceHeader.Font = New Font("Wingdings", 8.25, FontStyle.Regular)
                            col.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            col.Caption = "ü"
                            col.ToolTip = "Check All"
                            col.MinWidth = 24
                            col.MaxWidth = 32
                            col.OptionsColumn.AllowSort = DefaultBoolean.False
                            col.SortOrder = DevExpress.Data.ColumnSortOrder.None

                            col.OptionsColumn.ReadOnly = False
                            col.OptionsFilter.AllowFilter = False
                        Else
                            col.Caption = vs.FixHeaderText(col.FieldName)
                            col.OptionsColumn.ReadOnly = True
                        End If

                        If sCenterAlign.Contains(col.FieldName) Then
                            col.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                            col.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                        End If


                        ' Date columns display with no leading zeros and a four-digit year,
                        ' whatever the culture.
                        If sDateFormats.Contains(col.FieldName) Then
                            col.DisplayFormat.FormatType = FormatType.DateTime
                            col.DisplayFormat.FormatString = "M/d/yyyy"
                        End If

                        ' With Custom sort mode, the grid view's CustomColumnSort event decides
                        ' the order of these columns instead of a plain value comparison.
                        If sSortModes.Contains(col.FieldName) Then
                            col.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                        End If
                    Next
                End If

                gcMain.SetProperties()
                ' An empty result shows "No data to display" inside the grid instead of a blank
                ' control.
                If gvMain.RowCount > 0 Then
                    gcMain.Text = ""
                Else
                    gcMain.Text = "No data to display"
                End If

                ' A cancelled load leaves the grid unbound. Otherwise, the selection and focus are
                ' cleared so that no row starts out focused.
                If bLoadCancelled Then
                    gcMain.DataSource = Nothing
                    gcMain.Refresh()
                Else
                    gcMain.Refresh()
                    gvMain.ClearSelection()
                    gvMain.FocusedRowHandle = -1
                    gvMain.FocusedColumn = Nothing
                End If
                ' Pre-checks the print box for each row that has a template name, has its Print
                ' flag set and is not "Monitored". Closed items also qualify only when
                ' IncludeClosedItemsFromBulkPrint is on. For example, a "Closed" row with a
                ' template and Print true stays unchecked while that option is off, and an "Open"
                ' one is checked.
                If vs.BulkPrintMode = True Then
                    For i As Integer = 0 To gvMain.RowCount - 1
                        With CType(gvMain.GetRow(i), DataRowView).Row

                            .Item("colPrint") = sNull(.Item("TemplateName")) <> "" _
                            And xNullFunctions.bNull(.Item("Print")) _
                            And sNull(.Item("StatusText")) <> "Monitored" _
                            And (vs.IncludeClosedItemsFromBulkPrint Or sNull(.Item("StatusText")) = "Open" Or sNull(.Item("StatusText")) = "Past Due")
                        End With
                    Next
                End If
                bIsLoading = False
                ' Both flags are reset here so that the next load starts clean.
                bLoadCancelled = False
                sbMain.Caption = ""
                ' The count is pluralised: 1 gives "1 record" and 3 gives "3 records".
                sbMain2.Caption = gvMain.RowCount & " record" & IIf(gvMain.RowCount = 1, "", "s")
            Catch ex As Exception
                ' bIsLoading is cleared before rethrowing, so it does not stay set after a failed
                ' load.
                bIsLoading = False
                Throw
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("LoadProblems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("LoadProblems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub LoadData()
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Maintenance Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim ProcName As String = "", InspectorID As Integer, lvlID As Integer, rID As Integer

                ProcName = ""
                ' An inspector filter of 0 falls back to the current user's RefID.
                InspectorID = vs.InspectorID
                lvlID = 0
                dsP = New DataSet
                If InspectorID = 0 Then
                    InspectorID = gUsr.RefID
                End If

                ' The level code is 4 for a common area, which takes precedence, and 3 for a unit.
                ' With neither selected, lvlID and rID both stay 0. A group dashboard always
                ' forces rID to 0.
                If Not gCore.CurrentCommonArea Is Nothing Then
                    lvlID = 4
                    rID = gCore.CurrentCommonArea.CommonAreaID
                ElseIf Not gCore.CurrentUnit Is Nothing Then
                    lvlID = 3
                    rID = gCore.CurrentUnit.UnitID
                End If
                If TypeOf gCore.CurrentDashboard Is ucGroup Then
                    rID = 0
                End If
                ' The argument order must match the LoadProblems procedure's parameter list. Each
                ' value is formatted by iNull, bNull or dNull. DateEnd and VendorID each pass
                ' through their helper twice before they are appended.
                Dim sSQL As String = "EXEC LoadProblems " & iNull(lvlID, 1, True) & ", " & iNull(rID, 1, True) & ", " & iNull(GroupID, 1, True) & ", " & iNull(ClientID, 1, True) & ", " & iNull(DivisionID, 1, True) _
                         & ", " & bNull(vs.StatusAll, 1, True) & ", " & bNull(vs.StatusAwaitingPrinting, 1, True) & ", " & bNull(vs.StatusOpen, 1, True) _
                         & ", " & bNull(vs.StatusPastDue, 1, True) & ", " & bNull(vs.StatusMonitored, 1, True) _
                         & ", " & bNull(vs.StatusServiceRequests, 1, True) & ", " & bNull(vs.StatusClosed, 1, True) _
                         & ", " & bNull(vs.DateOption = ViewerSettings.DateOptions.All, 1, True) _
                         & ", " & dNull(vs.DateStart, 1, False) & ", " & dNull(dNull(vs.DateEnd, 0, True), 1, False) _
                         & ", " & iNull(InspectorID, 1, True) _
                         & ", " & iNull(vs.CategoryID, 1, True) & ", " & iNull(vs.ItemID, 1, True) & ", " & iNull(iNull(vs.VendorID, 0, True), 1, True) & ", " & iNull(vs.Invoiced, 1, True) _
                         & ", " & iNull(vs.AssignedTo, 1, True) _
                         & ", " & bNull(vs.DateFromOption = ViewerSettings.DateFromOptions.DateClosed, 1, True) _
                         & ", " & iNull(gUsr.RefID, 1, True) _
                         & ", " & bNull(gShowInactiveClients, 1, True)
                ' ProcName starts empty, and any text it holds after SelectFill is shown as the
                ' error. A failed fill with empty ProcName continues silently.
                If Not DT.SelectFill(sSQL, "P", dsP, ProcName) Then
                    If ProcName <> "" Then MsgBox("An error occurred while loading maintenance problems.  The error message was:  " & ProcName, MsgBoxStyle.Exclamation, "Error Loading Maintenance Problems") : Exit Sub
                End If

                ' This also reports a message when SelectFill succeeded but still set ProcName.
                If ProcName <> "" Then
                    MsgBox("An error occurred while loading maintenance problems.  The error message was:  " & ProcName, MsgBoxStyle.Exclamation, "Error Loading Maintenance Problems")
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
                ' The exception is logged and shown to the user but not rethrown, so the caller
                ' carries on with whatever dsP holds.
                MsgBox("An error occurred while loading maintenance problems.  The error message was:  " & ex.Message, MsgBoxStyle.Exclamation, "Error Loading Maintenance Problems")
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
#End Region

End Class
