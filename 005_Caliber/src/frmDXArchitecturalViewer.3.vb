' Loads architectural requests into the gcMain grid and lays out its columns from the viewer
' settings in vs. LoadViewer is the public entry point (the Reload button calls it too): it stores
' the day window in _Days, refuses to start while bwLoad is still busy, and calls
' LoadArchitecturalItems. That method starts bwLoad, blocks on a modal status dialog, then reads
' table "A" of dsA, the table LoadData fills from the LoadArchitecturalItems stored procedure. It
' then reorders columns, drops rows that fail the status, process, stage, request-type and creator
' filters, and binds a view sorted newest first. The flags bIsLoading and bLoadCancelled and the
' ID fields are state shared across these methods.
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports Caliber.Base
Imports Caliber.Base.FilterGridExtensions
Imports CommonClasses
Imports CommonObjects
Imports Common_Objects
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList.Nodes
Imports Hydra
Imports AlmeVo
Imports SharedObjects
Imports System.Drawing.Printing
Imports System.Environment
Imports DevExpress.Utils
Imports DevExpress.Utils.Win
Imports DevExpress.XtraBars

Partial Public Class frmDXArchitecturalViewer
    Inherits XtraUserControl

    'All this shit is for the LoadArchitectural method leave it alone please

    Private Sub LoadArchitecturalItems(ManualLoad As Boolean)
        ' Enter is paired with Fault in the Catch and Log in the Finally, so every exit is timed,
        ' including the early Exit Sub paths inside the Try.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {ManualLoad}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Leaves before any state or grid content changes; the Finally still logs the elapsed
            ' time.
            If fMain.uAdmin.fTV Is Nothing Then Exit Sub

            ' An ID is copied only when its context object exists; a missing one keeps whatever
            ' value the field already held, unlike LoadData, which resets it to 0.
            If gCore.CurrentUnit IsNot Nothing Then
                UnitID = gCore.CurrentUnit.UnitID
            End If
            If gCore.CurrentGroup IsNot Nothing Then GroupID = gCore.CurrentGroup.ID
            If gCore.CurrentClient IsNot Nothing Then ClientID = gCore.CurrentClient.ClientID
            If gCore.CurrentDivision IsNot Nothing Then DivisionID = gCore.CurrentDivision.DivisionID

            bIsLoading = True
            gcMain.DataSource = Nothing
            sbMain2.Caption = ""
            gcMain.Text = "Loading data.  Please wait..."

            ' A date still holding the default Date value (midnight, no date) is replaced by
            ' whatever xNullFunctions.dNull returns for Nothing.
            If vs.DateStart = #12:00:00 AM# Then vs.DateStart = xNullFunctions.dNull(Nothing, 0, True)
            If vs.DateEnd = #12:00:00 AM# Then vs.DateEnd = xNullFunctions.dNull(Nothing, 0, True)

            Try
                ' Skips the load only when all three hold: the setting excludes the home
                ' dashboard, home is the current dashboard, and the call is an automatic one. Any
                ' exception raised while checking is swallowed by the empty Catch, and the load
                ' then goes ahead.
                If vs.ExcludeHomeFromAutoLoad _
                        AndAlso (gCore.CurrentDashboard Is fMain.uAdmin.uHome _
                        And Not ManualLoad) Then

                    gcMain.DataSource = Nothing
                    ' bIsLoading is cleared here because this exit skips the reset at the end of
                    ' the method.
                    bIsLoading = False
                    Exit Sub
                End If
            Catch
            End Try

            ' A new worker is created on every load; LoadViewer tests IsBusy on this field to
            ' block an overlapping load.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()

            ' ShowDialog blocks until the status dialog closes, and everything after it reads dsA
            ' and bLoadCancelled. The order therefore depends on the dialog staying open until the
            ' worker has finished.
            fStatus = New frmStatus("Downloading architectural data.", True, True, False)
            fStatus.ShowDialog()
            fStatus.Dispose()

            ' On cancellation the column and row work is skipped, but the grid reset below still
            ' runs.
            If Not bLoadCancelled Then

                Dim al As New ArrayList
                Dim x As DataColumn
                Dim DisplayCol As DataColumn
                Dim ColAttentionRequired As DataColumn

                ' If table "A" is missing, for instance when the fill failed, dTable is Nothing
                ' and the next line throws; the Catch logs the exception and rethrows it.
                dTable = dsA.Tables("A")

                ' ReadyToPrint is renamed to colPrint, which is the field name the grid column and
                ' the styling block below key on.
                x = dTable.Columns("ReadyToPrint")
                x.ColumnName = "colPrint"

                ' The name is added to the settings list itself, so it stays in vs.DisplayColumns
                ' for later loads.
                If vs.DisplayColumns.Contains("AttentionRequired") = False Then
                    vs.DisplayColumns.Add("AttentionRequired")
                End If

                ' Each listed column that exists in the table is moved to the position of its
                ' index in the list and recorded in al, which later decides visibility. A name
                ' that is not in the table still uses up its index: for
                ' {"Address","Missing","LotNumber"}, Address goes to ordinal 0 and LotNumber to
                ' ordinal 2.
                For b As Integer = 0 To vs.DisplayColumns.Count - 1
                    DisplayCol = dTable.Columns(vs.DisplayColumns(b))

                    If DisplayCol IsNot Nothing Then
                        DisplayCol.SetOrdinal(b)
                        al.Add(DisplayCol.ColumnName)

                        'Reassign AttentionRequired Column
                        If DisplayCol.ColumnName = "AttentionRequired" Then
                            ColAttentionRequired = DisplayCol
                        End If
                    End If
                Next

                dTable.AcceptChanges()
                'The first column set to ordinal 0 shows up in the pin column
                x.SetOrdinal(0)

                'set the ordinal for the color as a severity indicator
                If ColAttentionRequired IsNot Nothing Then
                    ' Because colPrint was just moved to 0, AttentionRequired lands at 1, and the
                    ' ordered display columns shift right; Address from the example above ends up
                    ' at ordinal 2.
                    ColAttentionRequired.SetOrdinal(1)
                End If

                dTable.AcceptChanges()

                ' Rows are collected first and removed after the loop, because removing from
                ' dTable.Rows inside the For Each would break the enumeration.
                Dim rowsToRemove As New List(Of DataRow)
                Dim dFrom As ViewerSettings.DateFromOptions

                dFrom = vs.DateFromOption

                For Each row As DataRow In dTable.Rows
                    ' A row survives only if its PrimaryStatus is -1 with Open checked, -2 with
                    ' Approved checked, or -3 with Rejected checked. With only Open checked, a row
                    ' with status -2 is removed.
                    If Not ((vs.ArchStatusOpen And xNullFunctions.iNull(row("PrimaryStatus"), 0, True) = -1) _
                            Or (vs.ArchStatusApproved And xNullFunctions.iNull(row("PrimaryStatus"), 0, True) = -2) _
                            Or (vs.ArchStatusRejected And xNullFunctions.iNull(row("PrimaryStatus"), 0, True) = -3)) Then

                        rowsToRemove.Add(row)

                    ElseIf Not (vs.ArchStatusOpen _
                            Or vs.ArchStatusApproved _
                            Or vs.ArchStatusRejected) Then

                        rowsToRemove.Add(row)

                    ElseIf vs.ArchProcessID > 0 _
                            And vs.ArchProcessID <> xNullFunctions.iNull(row("ProcessID"), 0, True) Then

                        rowsToRemove.Add(row)

                    ElseIf vs.ArchProcessID > 0 _
                            AndAlso (Not vs.ArchStages.Contains(xNullFunctions.iNull(row("StageID"), 0, True)) _
                            And xNullFunctions.iNull(row("StageID"), 0, True) > 0) Then

                        rowsToRemove.Add(row)
                    End If

                    ' The remaining filters run only on rows that passed the checks above, but a
                    ' row can still be listed twice here, by both the request-type test and the
                    ' creator test.
                    If rowsToRemove.Contains(row) = False Then
                        ' An empty ArchRequestTypes list means no request-type filtering at all.
                        If vs.ArchRequestTypes.Count > 0 _
                                AndAlso vs.ArchRequestTypes.Contains(row("RequestTypeID")) = False Then
                            rowsToRemove.Add(row)
                        End If

                        'If ViewerSetting ArchShowCalUserEntries false
                        If vs.ArchShowCalUserEntries = False _
                                Or vs.ArchShowHomeownerEntries = False Then

                            ' When Cal user entries are hidden, rows with CreatedByType 1 are
                            ' removed; only when they are shown and homeowner entries are hidden
                            ' are rows with CreatedByType 0 removed.
                            If vs.ArchShowCalUserEntries = False Then
                                If row("CreatedByType") = 1 Then rowsToRemove.Add(row)
                            ElseIf vs.ArchShowHomeownerEntries = False Then
                                If row("CreatedByType") = 0 Then rowsToRemove.Add(row)
                            End If

                        End If


                    End If

                Next

                If rowsToRemove.Count > 0 Then
                    For Each row As DataRow In rowsToRemove
                        Try
                            ' Any exception from Remove, for example on a row that was listed
                            ' twice, is swallowed so that the remaining rows are still removed.
                            dTable.Rows.Remove(row)
                        Catch ex As Exception

                        End Try
                    Next
                End If

                dTable.AcceptChanges()

                ' Newest ProcessStartDate comes first.
                Dim dv As DataView = New DataView(dTable, "", "ProcessStartDate DESC", DataViewRowState.CurrentRows)

                ' The grid binds to the sorted view; dTable keeps its own row order.
                gcMain.DataSource = dv

                ' This list only controls which columns the user can pick in the customization
                ' form. Actual visibility comes from al.
                Dim visibleColumns() As String = {"AttentionRequired", "ProcessName", "RequestType", "StatusText", "ProcessStartDate",
                                                  "AccountNumber", "LotNumber", "Homeowner", "StageCode", "Address",
                                                  "GroupName", "StageName", "ClientName",
                                                  "NextActionDate", "UnitNumber", "ApplicationNumber", "MostRecentNote",
                                                  "AllNotes", "colPrint", "canprint", "steptemplateids", "Vendor"}
                Dim CenterColumns() As String = {"LotNumber", "UnitNumber", "NextActionDate", "ProcessStartDate",
                                                 "colPrint", "StageCode", "ApplicationNumber"}
                Dim DateColumns() As String = {"ProcessStartDate", "NextActionDate"}
                Dim SortColumns() As String = {"Address", "LotNumber", "UnitNumber"}

                For i As Integer = 0 To gvMain.Columns.Count - 1
                    Dim col As GridColumn = gvMain.Columns(i)

                    ' And binds tighter than Or, so a column is visible when it is listed in al,
                    ' or when it is colPrint and bulk print mode is on.
                    col.Visible = (al.Contains(col.FieldName) Or col.FieldName = "colPrint" And vs.BulkPrintMode)

                    'Set ShowInCustomizationForm Property
                    col.OptionsColumn.ShowInCustomizationForm = visibleColumns.Contains(col.FieldName)

                    ' BestFit runs before the Min and Max widths below, so those limits constrain
                    ' the fitted width of the colPrint and AttentionRequired columns.
                    col.BestFit()

                    'Set Column Styles
                    If col.FieldName = "colPrint" Then
                        ' The header caption character is drawn in the Wingdings symbol font
                        ' rather than as ordinary text.
                        col.AppearanceHeader.Font = New Font("Wingdings", 8.25F, FontStyle.Regular)
                        col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        col.Caption = "ü"
                        col.ToolTip = "Check All"

                        col.MinWidth = 24
                        col.MaxWidth = 32

                        ' colPrint is the only column left editable; it cannot be sorted or
                        ' filtered and is kept out of the customization form.
                        col.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                        col.SortOrder = DevExpress.Data.ColumnSortOrder.None
                        col.OptionsColumn.ReadOnly = False
                        col.OptionsFilter.AllowFilter = False
                        col.OptionsColumn.ShowInCustomizationForm = False
                        col.OptionsFilter.AllowFilter = False

                    ElseIf col.FieldName = "AttentionRequired" Then
                        col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        col.Caption = " "
                        col.ToolTip = "Attention"

                        ' A fixed 20-pixel column that cannot be moved, so the severity icon stays
                        ' next to the pinned print column.
                        col.MinWidth = 20
                        col.MaxWidth = 20

                        col.SortOrder = DevExpress.Data.ColumnSortOrder.None
                        col.OptionsColumn.ReadOnly = True
                        col.OptionsFilter.AllowFilter = False
                        col.OptionsColumn.AllowMove = False
                        col.OptionsColumn.ShowInCustomizationForm = False
                        col.OptionsFilter.AllowFilter = False
                    Else
                        ' Every other column is read-only and gets its caption from
                        ' vs.FixHeaderText.
                        col.Caption = vs.FixHeaderText(col.FieldName)
                        col.OptionsColumn.ReadOnly = True

                    End If

                    If CenterColumns.Contains(col.FieldName) Then
                        col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    End If

                    If DateColumns.Contains(col.FieldName) Then
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        col.DisplayFormat.FormatString = "M/d/yyyy"
                    End If

                    If SortColumns.Contains(col.FieldName) Then
                        ' With custom sort mode, the grid asks its CustomColumnSort event for the
                        ' order of these columns instead of comparing the raw values.
                        col.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                    End If

                Next

            End If

            gcMain.SetProperties()

            If gvMain.RowCount > 0 Then
                gcMain.Text = ""
            Else
                gcMain.Text = "No data to display"
            End If

            ' A cancelled load leaves the grid empty; otherwise focus and selection are cleared so
            ' that no row starts out selected.
            If bLoadCancelled Then
                gcMain.DataSource = Nothing
                gcMain.Refresh()
            Else
                gcMain.Refresh()
                gvMain.ClearSelection()
                gvMain.FocusedRowHandle = -1
                gvMain.FocusedColumn = Nothing
            End If

            ' Bulk print mode forces colPrint visible again after the column pass, and also on a
            ' cancelled load.
            If vs.BulkPrintMode Then
                gvMain.Columns("colPrint").Visible = True
            End If

            ' Set RepositoryItemImageComboBox
            Dim xRepImg As RepositoryItemImageComboBox
            Dim MyImageCollection As New ImageCollection

            ' The previous image-combo editor is detached, removed from the repository and
            ' disposed, so repeated reloads do not pile up repository items.
            Dim oldAttCol As GridColumn = gvMain.Columns("AttentionRequired")
            If oldAttCol IsNot Nothing AndAlso TypeOf oldAttCol.ColumnEdit Is RepositoryItemImageComboBox Then
                Dim oldRep As RepositoryItem = oldAttCol.ColumnEdit
                oldAttCol.ColumnEdit = Nothing
                gcMain.RepositoryItems.Remove(oldRep)
                oldRep.Dispose()
            End If
            xRepImg = TryCast(gcMain.RepositoryItems.Add("ImageComboBoxEdit"), RepositoryItemImageComboBox)
            MyImageCollection.ImageSize = New Size(12, 12)
            xRepImg.SmallImages = ImageCollection1
            ' Each item maps a cell value to an image index in ImageCollection1: an
            ' AttentionRequired value of 0 shows image 0 ("Error") and a value of 1 shows image 1
            ' ("Warning"). Other values match no item.
            xRepImg.Items.Add(New ImageComboBoxItem("Error", 0, 0))
            xRepImg.Items.Add(New ImageComboBoxItem("Warning", 1, 1))
            xRepImg.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center

            With gvMain.Columns("AttentionRequired")
                .ColumnEdit = xRepImg
                ' The dropdown button appears only while editing, and the column is read-only, so
                ' cells show just the glyph.
                .ShowButtonMode = ShowButtonModeEnum.ShowOnlyInEditor
            End With

            ' Vertical grid lines follow the toggle state of the toolbar button on every load.
            If tsbShowGridLines.Down Then
                Me.gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
            Else
                Me.gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
            End If

            bIsLoading = False
            ' Resetting bLoadCancelled means a cancel only affects the load it happened in.
            bLoadCancelled = False
            sbMain.Caption = ""
            ' A count of 1 gives "1 record", while 0 or 3 give "0 records" and "3 records".
            sbMain2.Caption = gvMain.RowCount & " record" & IIf(gvMain.RowCount = 1, "", "s")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Fills a new dsA with table "A" from the LoadArchitecturalItems stored procedure, scoped by
    ''' the current context. Any ID whose context object is missing is reset to 0 first, so no stale
    ''' ID from an earlier selection reaches the call.
    ''' </summary>
    Private Sub LoadData()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", False)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim sErrorDescription As String = ""
            Dim strCall As String = ""

            If gCore.CurrentUnit IsNot Nothing Then
                UnitID = gCore.CurrentUnit.UnitID
            Else
                UnitID = 0
            End If

            ' Without a current unit account, UnitID is zeroed as well, even when a unit is
            ' selected.
            If gCore.CurrentUnitAccount IsNot Nothing Then
                UnitAccountID = gCore.CurrentUnitAccount.ID
            Else
                UnitAccountID = 0
                UnitID = 0
            End If

            If gCore.CurrentGroup IsNot Nothing Then
                GroupID = gCore.CurrentGroup.ID
            Else
                GroupID = 0
            End If

            If gCore.CurrentClient IsNot Nothing Then
                ClientID = gCore.CurrentClient.ClientID
            Else
                ClientID = 0
            End If

            If gCore.CurrentDivision IsNot Nothing Then
                DivisionID = gCore.CurrentDivision.DivisionID
            Else
                DivisionID = 0
            End If

            ' A new DataSet on each call, so dTable in LoadArchitecturalItems always points at the
            ' latest fill.
            dsA = New DataSet

            Try
                ' On the group dashboard the unit-level IDs are zeroed so the call is scoped to
                ' the group. If the comparison throws, the exception is swallowed and the IDs stay
                ' as they are.
                If gCore.CurrentDashboard Is fMain.uAdmin.uGroup Then
                    UnitAccountID = 0
                    UnitID = 0
                End If
            Catch ex As Exception

            End Try

            ' The arguments are concatenated in a fixed order (unit, unit account, group, client,
            ' division, then the user's RefID), and each one is passed through
            ' xNullFunctions.iNull with a default of 1.
            strCall = "EXEC LoadArchitecturalItems " & xNullFunctions.iNull(UnitID, 1, True) & _
                ", " & xNullFunctions.iNull(UnitAccountID, 1, True) & _
                ", " & xNullFunctions.iNull(GroupID, 1, True) & _
                ", " & xNullFunctions.iNull(ClientID, 1, True) & _
                ", " & xNullFunctions.iNull(DivisionID, 1, True) & _
                ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

            ' The day window is appended only when one was given; with _Days = 30, the text ", 30"
            ' is added as a seventh argument. Otherwise it is left out.
            If _Days.HasValue Then
                strCall = strCall & ", " & _Days
            End If

            ' When the fill fails with a description, the message is shown once and the method
            ' exits. When it fails without one, nothing is shown, and table "A" may then be
            ' missing.
            If Not DT.SelectFill(strCall, "A", dsA, sErrorDescription) Then
                If sErrorDescription <> "" Then
                    MsgBox("An error occurred while loading architectural requests.  The error message was:  " & sErrorDescription, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Loading Architectural Requests")
                    Exit Sub
                End If
            End If

            ' A description reported alongside a successful fill is still shown; the method then
            ' carries on normally.
            If sErrorDescription <> "" Then
                MsgBox("An error occurred while loading architectural requests.  The error message was:  " & sErrorDescription, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Loading Architectural Requests")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' _Days is stored before any early exit, so it also applies to later calls of LoadData.
    ''' </summary>
    Public Sub LoadViewer(FromAutoLoad As Boolean, Optional Days As Integer? = Nothing)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {FromAutoLoad, Days}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            Dim bCanContinue As Boolean = True

            _Days = Days

            ' Adding a request is possible only from the account dashboard.
            tsbNew.Enabled = (gCore.CurrentDashboard Is fMain.uAdmin.uAcct)

            'If this was called from a backfire process, need to manually cancel the load
            If FromAutoLoad And Not vs.AutoLoad Then
                gcMain.DataSource = Nothing
                Exit Sub
            End If

            If bwLoad IsNot Nothing Then
                ' While the previous worker is still busy, the request is silently dropped instead
                ' of being queued.
                If bwLoad.IsBusy Then
                    bCanContinue = False
                End If
            End If

            If bCanContinue Then
                ' Passing Not FromAutoLoad as ManualLoad means the home-dashboard exclusion in
                ' LoadArchitecturalItems only ever blocks automatic loads.
                LoadArchitecturalItems(Not FromAutoLoad)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try

    End Sub

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' Blocked when the viewer is read-only or the user lacks the "Manage Architectural
            ' Items" role property.
            If bReadOnly OrElse Not gUsr.CheckRoleProperty("Manage Architectural Items") Then
                MsgBox("You do not have sufficient permissions to add an architectural item.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            ElseIf gCore.CurrentClient Is Nothing _
                    Or gCore.CurrentUnitAccount Is Nothing _
                    Or gCore.CurrentGroup Is Nothing _
                    Or gCore.CurrentUnit Is Nothing Then

                MsgBox("You must first select a unit in order to add a new architectural request.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If

            ' The processing object is built once from DT's connection details and reused for
            ' later adds.
            If mAP Is Nothing Then
                mAP = New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)
            End If

            ' CurrentUnitAccount.ID is passed as both the second and the sixth argument; the
            ' trailing arguments are fixed values.
            mAP.AddNewArchitectural(gCore.CurrentClient.ClientID,
                                    gCore.CurrentUnitAccount.ID,
                                    gCore.CurrentUnitAccount.AccountNumber,
                                    gCore.CurrentGroup,
                                    gCore.CurrentUnit,
                                    gCore.CurrentUnitAccount.ID,
                                    "",
                                    False,
                                    Now,
                                    0,
                                    0)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try

    End Sub

    Private Sub tsbReload_Click(sender As Object, e As EventArgs) Handles tsbReload.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Architectural Viewer", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Reload counts as a manual load, so the AutoLoad setting and the home exclusion do
            ' not block it. Because Days is omitted, _Days becomes Nothing and the day-window
            ' argument is dropped.
            LoadViewer(False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

End Class
