' A DevExpress user control for viewing delinquencies. The constructor reads the saved viewer
' settings into vs, which decide whether the simple grid or the grouped grid is shown. The Load
' handler sets the auto-load toggles from vs, then clears bSuppressLoad, then applies role
' permissions. Toolbar handlers add a delinquency for the current account, persist the auto-load
' choices, or soft-delete the selected rows and reload. Several methods wrap their body in
' MethodTimeLogger Enter/Fault/Log calls: any exception is logged and rethrown, and the elapsed
' time is logged in Finally.
Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private bSuppressLoading As Boolean = False
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Stays True until the Load handler has set up the toggles, so the auto-load click handler
    ''' cannot call LoadViewer before then.
    ''' </summary>
    Private bSuppressLoad As Boolean = True 'prevent unwanted load requests during form load


    Private WithEvents bwReport As System.ComponentModel.BackgroundWorker
    Public WithEvents fStatus As frmStatus
    Private bLoadCancelled As Boolean = False


    ''' <summary>
    ''' Default sort: descending on the "Delinquency Date" column.
    ''' </summary>
    Private sortDirection As ListSortDirection = ListSortDirection.Descending
    Private sortColumn As String = "Delinquency Date"

    Private bLoading As Boolean = False


    Sub New()
        'allowContextMenu as boolean --holds whether or not to add the standard toolstrip context menu options (show tool bar, dock, default)
        'customcontextmenu as boolean -- holds whether or not the context menu belonging to the parent should be combined into the standard appearance control
        'InitializeComponent() calls other events and sub that need objects initialized
        'so initialize anythingthat needs to be initialized before InitializeComponent
        InitializeComponent()
        ' Created after InitializeComponent. Its SimpleView value makes exactly one grid visible,
        ' and the delete handler relies on dgSimple.Visible to tell which grid is in use.
        vs = New ViewerSettings((ViewerSettings.ViewerTypes.Delinquency), True)

        If vs.SimpleView Then
            dgSimple.Visible = True
            dgComplex.Visible = False
            lblViewType.Text = "Simple View"

        Else
            dgSimple.Visible = False
            dgComplex.Visible = True
            lblViewType.Text = "Complex View"

        End If

    End Sub


    ''' <summary>
    ''' Sets bReadOnly from the "Manage Delinquencies" role property and adjusts the toolbar buttons
    ''' to match.
    ''' </summary>
    Private Sub LoadPermissions()
        ' The empty Type array selects the parameterless overload. The same lookup is repeated in
        ' Fault and Log so that all three entries refer to one method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Delinquency Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Delinquencies") = True Then
                bReadOnly = False
            Else
                bReadOnly = True
            End If

            ' Read-only disables both New and Delete. Otherwise only Delete is enabled, and bbiNew
            ' keeps whatever state it already had.
            If bReadOnly = True Then
                bbiDelete.Enabled = False
                bbiNew.Enabled = False

            Else
                bbiDelete.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            ' Rethrown after logging, so the Load handler sees the failure and logs its own fault
            ' too.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub


    Private Sub frmDelinquencyViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod("frmDelinquencyViewer_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' LDT is created only when it has not already been set, so an existing data object is
            ' reused.
            If LDT Is Nothing Then
                LDT = New CaliberData.Data
            End If

            Dim vsResp As New ViewerConfig((ViewerConfig.ViewerTypes.Delinquency))

            bbiAutoLoad.Down = vs.AutoLoad
            ' The exclude-home option matters only while auto-load is on, so its Enabled state
            ' follows vs.AutoLoad.
            If vs.AutoLoad = True Then
                bbiExcludeHome.Enabled = True
            Else
                bbiExcludeHome.Enabled = False
            End If
            bbiExcludeHome.Down = vs.ExcludeHomeFromAutoLoad
            bbiAutoLoadTSB.Down = bbiAutoLoad.Down
            ' Cleared only after both toggles reflect the saved settings; from here on, turning
            ' auto-load on triggers a load.
            bSuppressLoad = False


            LoadPermissions()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod("frmDelinquencyViewer_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod("frmDelinquencyViewer_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try

    End Sub

    Private Sub bbiNew_Click(sender As Object, e As EventArgs) Handles bbiNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyViewer).GetMethod("bbiNew_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' Everything the new delinquency is tied to comes from the global current client,
            ' group, unit and unit account.
            AddNewDelinquency(Globals.gCore.CurrentClient.ClientID, Globals.gCore.CurrentUnitAccount.ID, Globals.gCore.CurrentUnitAccount.AccountNumber, Globals.gCore.CurrentGroup, Globals.gCore.CurrentUnit, Globals.gCore.CurrentUnitAccount)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyViewer).GetMethod("bbiNew_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyViewer).GetMethod("bbiNew_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' The auto-load menu item and the toolbar button mirror each other; the choice is saved in
    ''' the viewer settings, and turning it on loads the viewer as an auto-load would.
    ''' </summary>
    Private Sub bbiAutoLoad_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAutoLoad.ItemClick, bbiAutoLoadTSB.ItemClick
        ' Both items share this handler. Only the toolbar button needs its state flipped here; the
        ' menu item's Down is then copied back to the button, so the two always agree.
        If e.Item Is bbiAutoLoadTSB Then
            ' The toolbar button is a plain button, so it flips the state itself.
            bbiAutoLoad.Down = Not bbiAutoLoad.Down
        End If
        bbiAutoLoadTSB.Down = bbiAutoLoad.Down
        vs.AutoLoad = bbiAutoLoad.Down
        bbiExcludeHome.Enabled = vs.AutoLoad
        ' Exclude-home is stored together with auto-load, so one Save persists both.
        vs.ExcludeHomeFromAutoLoad = bbiExcludeHome.Down
        vs.Save()
        ' Example: with auto-load off, clicking the toolbar button makes Down True, enables
        ' exclude-home, saves, and calls LoadViewer(False, True), provided Load has finished.
        If vs.AutoLoad And Not bSuppressLoad Then
            LoadViewer(False, True)
        End If
    End Sub

    Private Sub bbiExcludeHome_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExcludeHome.ItemClick
        vs.ExcludeHomeFromAutoLoad = bbiExcludeHome.Down
        vs.Save()
    End Sub

    ''' <summary>
    ''' Marks the selected delinquencies (rows of the simple grid, or of the focused detail view of
    ''' the grouped grid) deleted after the user confirms, then reloads the viewer.
    ''' </summary>
    Private Sub bbiDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
        ' In the grouped grid only a focused view that has a ParentView, meaning a detail view, is
        ' accepted. Selecting master rows falls through to the prompt.
        If dgSimple.Visible Then
            gv = gvSimple
        ElseIf dgComplex.FocusedView IsNot Nothing AndAlso dgComplex.FocusedView.ParentView IsNot Nothing Then
            gv = CType(dgComplex.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)
        Else
            MsgBox("Select the delinquencies to delete.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Dim rows As Integer() = gv.GetSelectedRows()
        ' With nothing selected, the handler exits without asking.
        If rows.Length = 0 Then Exit Sub
        ' The prompt pluralises by count: 1 gives "delinquency", 3 gives "delinquencies".
        If MsgBox("Delete the " & rows.Length & " selected delinquenc" & If(rows.Length = 1, "y", "ies") & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) <> MsgBoxResult.Yes Then Exit Sub
        For Each h As Integer In rows
            ' Each selected row handle is turned into its DataRow. Deletion is a soft delete that
            ' sets IsDeleted and saves the record.
            Dim del As New Delinquency.Delinquency(gv.GetDataRow(h))
            Dim erMsg As String = ""
            del.IsDeleted = True
            If Not del.Save(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                ' Stops at the first failed save. Rows saved before it stay deleted, and the
                ' reload below still runs.
                Exit For
            End If
        Next
        ' The grid is reloaded after any delete attempt, including a partial one, so it shows what
        ' was actually saved.
        LoadViewer(False, False)
    End Sub
End Class
