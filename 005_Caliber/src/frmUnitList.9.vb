' Handlers for the unit list toolbox. They open the current unit's address in Google Maps or
' MapQuest, show the drive order dialog for the current client, detach shared event subscriptions
' when the form is disposed, and start dragging selected grid rows. Every handler has the same
' frame: MethodTimeLogger.Enter with its own reflected MethodInfo, then a Stopwatch, then Fault
' and a rethrow on any exception, then Log of the elapsed milliseconds in Finally. The three mouse
' handlers share the mMouseIsDown flag: MouseDown can set it, MouseUp clears it and MouseMove
' reads it to decide whether to start a drag.
Option Strict Off
Option Explicit On
Imports Common_Objects
Imports AlmeVo.Enums

Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

#Region "Events & Delegates"

    ''' <summary>
    ''' Delegate signatures for the form's events. Only the first two pass a value, a PlatMapModes
    ''' mode or a ToggleStates state. The other three pass nothing.
    ''' </summary>
    Public Delegate Sub ToggleModeChangedEventHandler(ByVal mmode As PlatMapModes)
    Public Delegate Sub ToggleStateChangedEventHandler(ByVal ts As ToggleStates)
    Public Delegate Sub UnitDoubleClickedEventHandler()
    Public Delegate Sub UnitSelectedEventHandler()
    Public Delegate Sub UnitsImportedEventHandler()
#End Region

#Region "frmUnitList.vb: Variables specific to this form only"

#Region "Variables: Instantiations and/or Declarations"

#End Region

#End Region

#Region "frmUnitList.vb: Event Handlers (& Subs specific to Event)"


    Private Sub GoogleMapsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoogleMapsToolStripMenuItem.Click
        ' GetMethod finds this exact handler by its name string, NonPublic Or Instance binding and
        ' the (Object, EventArgs) parameter types. If the Sub is renamed or its parameters change,
        ' these strings must change too, or GetMethod returns Nothing. The same lookup is repeated
        ' in Fault and Log, and the "Dashboard Toolboxes.Unit List" category is shared with Log.
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("GoogleMapsToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        ' The stopwatch starts after Enter, so the logged duration covers only the body. The
        ' Finally block reports it whether the body succeeds or throws.
        Dim sw = Stopwatch.StartNew
        Try
            ' With no current unit nothing is opened, but entry and duration are still logged.
            If Not gCore.CurrentUnit Is Nothing Then
                Dim loUnit = gCore.CurrentUnit
                ' The single q parameter receives the whole address as one free-text string,
                ' appended below.
                Dim lsURL As String = "http://maps.google.com/maps?f=q" & "&hl=en&q="
                'Check for blanks
                Dim lsCity As String = loUnit.City
                Dim lsState As String = loUnit.State
                Dim lsZip As String = loUnit.Zip
                ' If any one of city, state or zip is blank, all three are replaced by the
                ' client's official values, so a mixed address is never built. Example: City
                ' "Austin", State "TX", Zip "" gives the client's city, state and zip, and Austin
                ' and TX are dropped. String = in VB treats Nothing as equal to "", so a missing
                ' value counts as blank too.
                If loUnit.City = "" Or loUnit.State = "" Or loUnit.Zip = "" Then
                    lsCity = gCore.CurrentClient.OfficialCity
                    lsState = gCore.CurrentClient.OfficialState
                    lsZip = gCore.CurrentClient.OfficialZip
                End If
                ' The street line always comes from the unit, even when city, state and zip come
                ' from the client. The parts are URL-encoded before they are appended to the query.
                lsURL = lsURL & Uri.EscapeDataString(loUnit.Address1 & ", " & lsCity & ", " & lsState & "  " & lsZip)
                ' Process.Start hands the URL to the system to open. Any exception it raises goes
                ' to the Catch below.
                Process.Start(lsURL)
            End If
        Catch ex As Exception
            ' Fault records the exception, and Throw rethrows it with its original stack. Finally
            ' still runs afterwards, so a failed call also gets its duration logged.
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("GoogleMapsToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("GoogleMapsToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub MapQuestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MapQuestToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("MapQuestToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' Same guard as the Google handler: nothing happens without a current unit.
            If Not gCore.CurrentUnit Is Nothing Then
                Dim loUnit = gCore.CurrentUnit
                'Check for blanks
                Dim lsCity = loUnit.City
                Dim lsState = loUnit.State
                Dim lsZip = loUnit.Zip
                ' Same all-or-nothing fallback to the client's official city, state and zip as in
                ' the Google handler.
                If loUnit.City = "" Or loUnit.State = "" Or loUnit.Zip = "" Then
                    lsCity = gCore.CurrentClient.OfficialCity
                    lsState = gCore.CurrentClient.OfficialState
                    lsZip = gCore.CurrentClient.OfficialZip
                End If
                Dim lsURL As String
                ' Unlike the Google query, each part goes into its own named parameter and is
                ' escaped separately. Appending "" turns a Nothing value into an empty string
                ' first, because Uri.EscapeDataString throws ArgumentNullException on Nothing.
                lsURL = "http://www.mapquest.com/maps?address=" & Uri.EscapeDataString(loUnit.Address1 & "") & "&city=" & Uri.EscapeDataString(lsCity & "") & "&state=" & Uri.EscapeDataString(lsState & "") & "&zipcode=" & Uri.EscapeDataString(lsZip & "")
                System.Diagnostics.Process.Start(lsURL)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("MapQuestToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("MapQuestToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub NewRentalApplicantToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewRentalApplicantToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("NewRentalApplicantToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("NewRentalApplicantToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("NewRentalApplicantToolStripMenuItem_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub tsiDriveOrder_Click(sender As System.Object, e As System.EventArgs) Handles tsiDriveOrder.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("tsiDriveOrder_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' The client ID is read from gCore.CurrentClient when the dialog is built. If there is
            ' no current client, the resulting exception is logged and rethrown by the Catch.
            ' Using disposes the dialog once ShowDialog returns.
            Using lfrmSetDriveOrder As New frmSetDriveOrder(gCore.CurrentClient.ClientID)

                ' ShowDialog blocks this handler until the user closes the dialog, so the logged
                ' duration includes the time the dialog stays open.
                lfrmSetDriveOrder.ShowDialog()
            End Using

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("tsiDriveOrder_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("tsiDriveOrder_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub frmUnitList_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("frmUnitList_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            'Remove event
            RemoveHandler EventFactory.Factory.ViolationSaved, AddressOf ViolationOrMaintenanceSaved
            RemoveHandler EventFactory.Factory.MaintenanceSaved, AddressOf ViolationOrMaintenanceSaved
            ' fCus_UnitUpdated must be detached from UnitDetailChanged for the same reason.
            RemoveHandler EventFactory.Factory.UnitDetailChanged, AddressOf fCus_UnitUpdated
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("frmUnitList_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("frmUnitList_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region

#Region "Dragging of Unit Numbers into Application View"
    'Dragging into Application View
    Private Sub dgMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("dgMain_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' The flag is set only while the data management mode button is down. In any other
            ' mode it stays as the last MouseUp left it, False, so MouseMove never starts a drag.
            If bbiDataManagementMode.Down = True Then mMouseIsDown = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("dgMain_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("dgMain_MouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub dgMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseUp
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("dgMain_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' The flag is cleared on any button release in any mode, so a drag needs a fresh
            ' press.
            mMouseIsDown = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("dgMain_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("dgMain_MouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub dgMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseMove
        LoggingService.MethodTimeLogger.Enter(GetType(frmUnitList).GetMethod("dgMain_MouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing),
            "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' All three conditions must hold: the flag set by MouseDown, at least one selected
            ' row, and the left button still held. And evaluates every operand, which is harmless
            ' here because none has side effects. A move with only the right button held, or with
            ' no selected rows, does nothing.
            If (mMouseIsDown And dgMain.SelectedRows.Count > 0 And e.Button = MouseButtons.Left) Then
                ' The drag data is the grid's SelectedRows collection itself, so a drop target
                ' must accept a DataGridViewSelectedRowCollection. DragDropEffects.All lets the
                ' target pick any effect. DoDragDrop runs until the drop completes or is
                ' cancelled, so the logged duration spans the whole drag.
                dgMain.DoDragDrop(dgMain.SelectedRows, DragDropEffects.All)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmUnitList).GetMethod("dgMain_MouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmUnitList).GetMethod("dgMain_MouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region

End Class
