' Shows the signed-in user's alert history in a master-detail grid, filtered by a date-range
' choice, and turns a double-clicked alert into an action. When the form loads it fills the filter
' combo, queries the history into the shared DataSet mDS, then binds it and shapes the grid; the
' Refresh button and filter changes rerun only the query and binding steps. The bLoading flag
' stops the filter's change event from starting a second refresh while a load is already running.
' Double-clicks go through AlertAction, which either raises an Open* event for the host form to
' handle or opens a report or message window itself. Each method is wrapped in the same
' MethodTimeLogger enter, fault and elapsed-time pattern.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports CaliberData
Imports CommonClasses
Imports LoggingService
Imports AlmeVo
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

''' <summary>
''' Host forms subscribe to the Open* events to show the record behind an alert, because this form
''' has no screens for those records.
''' </summary>
Public Class frmAltHistory

	''' <summary>
	''' Result of the last GetAlerts query: a "History" table of alerts and a "History1" detail
	''' table, linked by AlertID. The grid and the Run Report button both read it.
	''' </summary>
	Private mDS As New DataSet
	''' <summary>
	''' True while LoadForm or Refresher is running, so btnRefresh_Click skips the
	''' SelectedIndexChanged events caused by that code.
	''' </summary>
	Private bLoading As Boolean = False
	''' <summary>
	''' Master GridView of dgMain, captured after each bind so its MasterRowExpanded handler can be
	''' detached later.
	''' </summary>
	Private WithEvents mGV As GridView = Nothing

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
           Me.Icon = SharedObjects.Globals.Favicon

	End Sub

	''' <summary>
	''' Replaces mDS with a new result set for the current user and the selected filter, then adds a
	''' readable "Type" column to each table. If no filter is selected, nothing is queried and the
	''' old mDS stays in place. Errors from SelectFill return False. Other exceptions put their full
	''' text into erMsg and still return True, so callers must check whether erMsg is non-empty.
	''' </summary>
	Private Function GetAlerts(ByRef erMsg As String) As Boolean
           ' Each method logs entry with its arguments, logs and rethrows any exception, and logs
           ' elapsed milliseconds in Finally. GetMethod looks up the method by name and by a
           ' single ByRef String parameter, so a rename or signature change makes it return
           ' Nothing.
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("GetAlerts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "Toolboxes.Alerts.Alert History", {erMsg}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Try
               ' SelectedIndex is -1 only when LoadFilters found no described enum values.
               If cboDateRange.SelectedIndex > -1 Then
                   mDS = New DataSet
                   Dim sSQL As String

                   ' The user's RefID defaults to 1 and the filter ID defaults to 0 when null, so
                   ' the procedure always gets two numeric arguments. For example, RefID 7 with
                   ' filter ID 2 gives "EXEC [GetAlertHistory] 7, 2".
                   sSQL = String.Format("EXEC [GetAlertHistory] {0}, {1}", xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), xNullFunctions.iNull(DirectCast(cboDateRange.SelectedItem, SharedObjects.ComboObj).ID, 0, True))

                   If Not Globals.DT.SelectFill(sSQL, "History", mDS, erMsg) Then
                       Return False
                   End If

                   ' Every returned table gets the extra column, so both master and detail rows
                   ' can show the type name.
                   For Each dt As DataTable In mDS.Tables
                       dt.Columns.Add("Type")

                       For Each dr As DataRow In dt.Rows
                           ' A null AlertType maps to 0 before the name lookup.
                           dr("Type") = Globals.GetNameBasedOnType(xNullFunctions.iNull(dr("AlertType"), 0, True))
                       Next

                       ' Marks the added "Type" values as unchanged. This runs once per table but
                       ' covers the whole DataSet each time.
                       mDS.AcceptChanges()
                   Next
               End If
           Catch ex As Exception
               erMsg = ex.ToString
           End Try

           Return True
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("GetAlerts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("GetAlerts", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Function

       ''' <summary>
       ''' Fills cboDateRange with one ComboObj per AlertHistoryFilters value, using that value's
       ''' Description attribute as the display text, and selects the first entry.
       ''' </summary>
       Private Function LoadFilters(ByRef erMsg As String) As Boolean
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("LoadFilters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "Toolboxes.Alerts.Alert History", {erMsg}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Try
               cboDateRange.Items.Clear()

               Dim filters As New List(Of SharedObjects.ComboObj)
               'Adding Filter Descriptions to the ComboBox
               For Each x As AlmeVo.Enums.AlertHistoryFilters In [Enum].GetValues(GetType(AlmeVo.Enums.AlertHistoryFilters))
                   ' Reads the attribute from the enum field with the same name. Values with no
                   ' Description attribute are left out of the combo.
                   Dim att As ComponentModel.DescriptionAttribute = DirectCast([Attribute].GetCustomAttribute(GetType(AlmeVo.Enums.AlertHistoryFilters).GetField(x.ToString()), GetType(ComponentModel.DescriptionAttribute)), 
                                                                          ComponentModel.DescriptionAttribute)
                   If Not att Is Nothing Then
                       filters.Add(New SharedObjects.ComboObj(x, att.Description))
                   End If
               Next

               For Each item In filters
                   cboDateRange.Items.Add(item)
               Next

               ' Setting SelectedIndex raises SelectedIndexChanged. The refresh handler ignores it
               ' here because LoadForm has already set bLoading.
               If cboDateRange.Items.Count > 0 Then
                   cboDateRange.SelectedIndex = 0
               Else
                   cboDateRange.SelectedIndex = -1
               End If
           Catch ex As Exception
               erMsg = ex.Message
               Return False
           End Try
           Return True
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("LoadFilters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("LoadFilters", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Function

       ''' <summary>
       ''' Binds mDS to dgMain with a relation named "Info", keeps the master view in mGV, updates
       ''' the count label, and leaves only AlertDate and Type visible and read-only.
       ''' </summary>
       Private Function LoadAlertHistory(ByRef erMsg As String) As Boolean
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("LoadAlertHistory", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "Toolboxes.Alerts.Alert History", {erMsg}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Try
               If mGV IsNot Nothing Then
                   ' Detaching first stops a repeated refresh from adding a second
                   ' MasterRowExpanded subscription to the same view.
                   RemoveHandler mGV.MasterRowExpanded, AddressOf MasterExpanded
               End If

               If mDS IsNot Nothing Then
                   ' The relation needs both "History" and "History1" tables with an AlertID
                   ' column. It gives the grid its expandable detail rows.
                   mDS.Relations.Add("Info", mDS.Tables("History").Columns("AlertID"), mDS.Tables("History1").Columns("AlertID"))
                   dgMain.DataSource = mDS.Tables("History")
                   ' The first view of the grid is its main view, so mGV is the master-level
                   ' GridView.
                   mGV = dgMain.Views.Item(0)
                   ' Adds "s" for any count other than one. For example, 1 row gives "Alert: 1",
                   ' while 0 rows give "Alerts: 0".
                   lblCount.Text = String.Format("Alert{0}: {1}", IIf(mGV.RowCount <> 1, "s", ""), mGV.RowCount)

                   AddHandler mGV.MasterRowExpanded, AddressOf MasterExpanded

                   For c As Integer = 0 To mGV.Columns.Count - 1
                       Dim col As GridColumn = mGV.Columns.Item(c)

                       ' Hidden columns are also removed from the customization form, so the user
                       ' cannot drag them back. All columns, visible or not, are made read-only.
                       If col.FieldName <> "AlertDate" And col.FieldName <> "Type" Then
                           col.VisibleIndex = -1
                           col.OptionsColumn.ShowInCustomizationForm = False
                       End If

                       col.OptionsColumn.AllowEdit = False
                       col.OptionsColumn.ReadOnly = True
                   Next
               End If
           Catch ex As Exception
               erMsg = ex.Message
               Return False
           End Try
           Return True
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("LoadAlertHistory", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("LoadAlertHistory", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Function

       ''' <summary>
       ''' Full first load: filters, then the query, then the binding, each stopping the sequence by
       ''' returning False.
       ''' </summary>
       Private Function LoadForm(ByRef erMsg As String) As Boolean
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "Toolboxes.Alerts.Alert History", {erMsg}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Try
               ' Set before LoadFilters because LoadFilters changes the combo selection.
               bLoading = True

               If Not LoadFilters(erMsg) Then
                   Return False
               End If

               If Not GetAlerts(erMsg) Then
                   Return False
               End If

               If Not LoadAlertHistory(erMsg) Then
                   Return False
               End If
           Catch ex As Exception
               erMsg = ex.Message
           Finally
               ' Runs even on an early Return, so the flag is never left True.
               bLoading = False
           End Try

           ' Catches an exception message that GetAlerts wrote into erMsg while still returning
           ' True.
           If erMsg <> "" Then
               Return False
           Else
               Return True
           End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("LoadForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Function

       ''' <summary>
       ''' Same as LoadForm but keeps the current filter list, so it reruns only the query and the
       ''' binding.
       ''' </summary>
       Private Function Refresher(ByRef erMsg As String) As Boolean
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("Refresher", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "Toolboxes.Alerts.Alert History", {erMsg}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Try
               bLoading = True

               If Not GetAlerts(erMsg) Then
                   Return False
               End If

               If Not LoadAlertHistory(erMsg) Then
                   Return False
               End If
           Catch ex As Exception
               erMsg = ex.Message
           Finally
               bLoading = False
           End Try

           If erMsg <> "" Then
               Return False
           Else
               Return True
           End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("Refresher", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("Refresher", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Function

	''' <summary>
	''' Each event carries the SourceID of the alert that was acted on. OpenEntryRequestHistory also
	''' passes the AlertID.
	''' </summary>
	Public Event OpenNoteHistory(ByVal iSourceID As Integer)
	Public Event OpenInvoiceHistory(ByVal iSourceID As Integer)
	Public Event OpenARReturnedItemWizardHistory(ByVal iSourceID As Integer)
       Public Event OpenAccountHistory(ByVal iSourceID As Integer)
       Public Event OpenEntryRequestHistory(ByVal iAlertID As Integer, ByVal iSourceID As Integer)

	Public Event AlertHistoryClosing()

       ''' <summary>
       ''' Chooses the action for an alert by its AlertEventType; event types not listed do nothing.
       ''' When alt is Nothing, the alert is built from a detail row that has Header and AlertText
       ''' columns.
       ''' </summary>
       Private Sub AlertAction(ByVal alt As Alert, ByVal dr As DataRow)
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("AlertAction", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Alert), GetType(DataRow)}, Nothing), "Toolboxes.Alerts.Alert History", {alt, dr}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               ' Header and AlertText are read as strings with a default of 0 when null.
               If alt Is Nothing Then alt = New Alert(dr, xNullFunctions.sNull(dr("Header"), 0, True), xNullFunctions.sNull(dr("AlertText"), 0, True))

               Select Case alt.AlertEventType
                   Case AlmeVo.Enums.AlertEventTypes.ReconciliationEvent, AlmeVo.Enums.AlertEventTypes.NightlyClearingEvent
                       ' Reconciliation and nightly clearing alerts open a report only when they
                       ' carry a positive report ID. Lockbox alerts below open their report
                       ' without this check.
                       If alt.SourceReportID > 0 Then
                           ReportGenUtility.Functions.ShowReportViewer(New Reports.ReconciliationReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID), False)
                       End If
                   Case AlmeVo.Enums.AlertEventTypes.AccountHistory
                       ' Account history is raised only when the alert's source is an account.
                       If alt.SourceType = AlmeVo.Enums.AlertSourceTypes.Account Then
                           RaiseEvent OpenAccountHistory(alt.SourceID)
                       End If
                   Case AlmeVo.Enums.AlertEventTypes.CommonMessageEvent
                       ' A single message opens with False; the daily summary below opens the same
                       ' window with True.
                       Dim frmReadMsg As New frmReadMessage(alt, False)
                       frmReadMsg.Show()
                   Case AlmeVo.Enums.AlertEventTypes.AddInvoiceEvent, AlmeVo.Enums.AlertEventTypes.EditInvoiceEvent, AlmeVo.Enums.AlertEventTypes.DeleteInvoiceEvent, AlmeVo.Enums.AlertEventTypes.InvoiceApprovedEvent, AlmeVo.Enums.AlertEventTypes.InvoiceDueTodayEvent, AlmeVo.Enums.AlertEventTypes.InvoiceOverdueEvent, AlmeVo.Enums.AlertEventTypes.InvoicePaidEvent, AlmeVo.Enums.AlertEventTypes.InvoicePastThisMonthEvent, AlmeVo.Enums.AlertEventTypes.InvoicePendingPartialEvent
                       RaiseEvent OpenInvoiceHistory(alt.SourceID)
                   Case AlmeVo.Enums.AlertEventTypes.CreateEntryRequestEvent, AlmeVo.Enums.AlertEventTypes.EntryRequestApprovedEvent, AlmeVo.Enums.AlertEventTypes.EntryRequestOverridenEvent, AlmeVo.Enums.AlertEventTypes.EntryRequestBatchDeletedEvent, AlmeVo.Enums.AlertEventTypes.EntryRequestDeniedEvent
                       RaiseEvent OpenEntryRequestHistory(alt.AlertID, alt.SourceID)
                   Case AlmeVo.Enums.AlertEventTypes.LockboxCutoffEvent
                       ReportGenUtility.Functions.ShowReportViewer(New Reports.LockboxReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), alt.SourceReportID), False)
                   Case AlmeVo.Enums.AlertEventTypes.AddNoteEvent, AlmeVo.Enums.AlertEventTypes.EditNoteEvent
                       RaiseEvent OpenNoteHistory(alt.SourceID)
                   Case AlmeVo.Enums.AlertEventTypes.DailyCommonMessageSummary
                       Dim frmReadMsg As New frmReadMessage(alt, True)
                       frmReadMsg.Show()
                   Case AlmeVo.Enums.AlertEventTypes.AddARReturnedItemEvent
                       'If this alert has specialized actions, do them here.
                       RaiseEvent OpenARReturnedItemWizardHistory(alt.SourceID)
               End Select

           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("AlertAction", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Alert), GetType(DataRow)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("AlertAction", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Alert), GetType(DataRow)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       ''' <summary>
       ''' Detail views are created each time a master row is expanded, so their columns are
       ''' reconfigured on every expansion. Only Header (captioned "Alert") and AlertText (with a
       ''' blank caption) stay visible.
       ''' </summary>
       Private Sub MasterExpanded(ByVal sender As Object, ByVal e As CustomMasterRowEventArgs)
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("MasterExpanded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(CustomMasterRowEventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               If mGV IsNot Nothing Then
                   ' Gets the detail view that was just created for the expanded row and relation.
                   Dim DetailView As GridView = mGV.GetDetailView(e.RowHandle, e.RelationIndex)

                   For c As Integer = 0 To DetailView.Columns.Count - 1
                       Dim col As GridColumn = DetailView.Columns.Item(c)

                       If col.Name <> "colHeader" And col.Name <> "colAlertText" Then
                           col.VisibleIndex = -1
                           col.OptionsColumn.ShowInCustomizationForm = False
                       End If

                       If col.Name = "colHeader" Then
                           col.Caption = "Alert"
                       ElseIf col.Name = "colAlertText" Then
                           ' A single space keeps the AlertText header visually empty. This column
                           ' is also taken out of the customization form.
                           col.Caption = " "
                           col.OptionsColumn.ShowInCustomizationForm = False
                       End If

                       col.OptionsColumn.AllowEdit = False
                       col.OptionsColumn.ReadOnly = True
                   Next
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("MasterExpanded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(CustomMasterRowEventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("MasterExpanded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(CustomMasterRowEventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       ''' <summary>
       ''' Detaches the manually added MasterRowExpanded handler from the last bound view when the
       ''' form is disposed.
       ''' </summary>
       Private Sub frmAltHistory_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("frmAltHistory_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               If mGV IsNot Nothing Then
                   RemoveHandler mGV.MasterRowExpanded, AddressOf MasterExpanded
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("frmAltHistory_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("frmAltHistory_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       ''' <summary>
       ''' Runs the full load and shows any error in a message box instead of throwing.
       ''' </summary>
       Private Sub frmAltHistory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("frmAltHistory_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim erMsg As String = ""
               If Not LoadForm(erMsg) Then
                   MessageBox.Show(erMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("frmAltHistory_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("frmAltHistory_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       ''' <summary>
       ''' Shared by the Refresh button and the filter combo, so picking a new range requeries at
       ''' once.
       ''' </summary>
       Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click, cboDateRange.SelectedIndexChanged
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("btnRefresh_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               ' Skipped while LoadForm or Refresher is running, to avoid a nested refresh from
               ' programmatic selection changes.
               If Not bLoading Then
                   Dim erMsg As String = ""
                   If Not Refresher(erMsg) Then
                       MessageBox.Show(erMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                   End If
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("btnRefresh_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("btnRefresh_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("btnClose_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Me.Close()
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("btnClose_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("btnClose_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

       ''' <summary>
       ''' Acts on the row under the mouse in whichever grid view, master or expanded detail, was
       ''' double-clicked.
       ''' </summary>
       Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("dgMain_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim dg As GridControl = TryCast(sender, GridControl)

               If dg IsNot Nothing Then
                   ' The mouse position is in screen coordinates and is converted to the grid's
                   ' own coordinates before the hit test.
                   Dim pt As Point = dg.PointToClient(Control.MousePosition)
                   Dim view As GridView = dg.GetViewAt(pt)
                   If view IsNot Nothing Then
                       Dim hi As GridHitInfo = view.CalcHitInfo(pt)
                       ' Only double-clicks on a data cell count; clicks on headers, borders or
                       ' empty space are ignored.
                       If hi.InRow And hi.InRowCell Then
                           Dim colCap As String = ""
                           If hi.Column IsNot Nothing Then colCap = hi.Column.GetCaption

                           Dim dr As DataRow = view.GetDataRow(hi.RowHandle)
                           Dim Alt As Alert = Nothing
                           ' Master rows have no Header column and are turned into an Alert here.
                           ' Detail rows pass Nothing, so AlertAction builds the alert with its
                           ' header and text.
                           If Not dr.Table.Columns.Contains("Header") Then Alt = New Alert(dr)
                           AlertAction(Alt, dr)
                       End If
                   End If
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("dgMain_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("dgMain_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

	''' <summary>
	''' Builds the alert history report from the DataSet currently shown and the selected filter ID,
	''' and opens the viewer only if RunReport succeeds.
	''' </summary>
	Private Sub btnRunReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunReport.Click
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("btnRunReport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim erMsg As String = ""

               ' The report uses mDS as loaded, so it reflects the last refresh rather than a new
               ' query.
               Dim rpt As New Reports.AlertHistory(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mDS, xNullFunctions.iNull(DirectCast(cboDateRange.SelectedItem, SharedObjects.ComboObj).ID, 0, True))

               If Not rpt.RunReport(erMsg) Then
                   MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
               Else
                   ReportGenUtility.Functions.ShowReportViewer(rpt, False)
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("btnRunReport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("btnRunReport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
	End Sub

       ''' <summary>
       ''' Creates a common-message alert dated now with fixed text and sends it through the alert
       ''' engine for the current data connection.
       ''' </summary>
       Private Sub btnTestAlertEmail_Click(sender As Object, e As EventArgs) Handles btnTestAlertEmail.Click
           MethodTimeLogger.Enter(GetType(frmAltHistory).GetMethod("btnTestAlertEmail_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Alerts.Alert History", {sender, e}, False)
           Dim Swatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim erMsg As String = ""
               Dim sMsg As String = "This is a test of the new Email Alert system."
               Dim alt As New Alert
               alt.AlertDate = Date.Now
               alt.AlertText = sMsg
               alt.AlertEventType = AlmeVo.Enums.AlertEventTypes.CommonMessageEvent

               Dim sErMsg As String = ""
               ' A False result from ProcessAlert shows an exclamation message box.
               If Not Globals.AlertEngine(Globals.DT).ProcessAlert(alt, True) Then
                   MsgBox(sErMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
               End If
           Catch ex As Exception
               MethodTimeLogger.Fault(GetType(frmAltHistory).GetMethod("btnTestAlertEmail_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
               Throw
           Finally
               Swatch.Stop()
               MethodTimeLogger.Log(GetType(frmAltHistory).GetMethod("btnTestAlertEmail_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), Swatch.ElapsedMilliseconds, "Toolboxes.Alerts.Alert History")
           End Try
       End Sub

End Class
