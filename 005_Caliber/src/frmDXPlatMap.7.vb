' Partial class of a DevExpress user control that shows a plat map, covering the zoom menu, the
' map-type selector and the map's context menu. Each handler logs its entry and times itself with
' a stopwatch. It logs and rethrows any exception, and logs the elapsed time in its Finally block,
' so timing is recorded even on failure. Zoom clicks store the chosen state in the shared zs field
' before resizing the image, and a map-type change sets the indicator button before reloading the
' image. The delegates give the signatures for the unit, subgroup, common-area and toggle events
' of the control.
Imports Caliber.Common_Objects
Imports DevExpress.Utils
Imports SharedObjects
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Reflection
Imports System.Text.RegularExpressions

Partial Public Class frmDXPlatMap
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "XtraMap"

#End Region

    ''' <summary>
    ''' These delegates pass the selected object ByRef, so a handler can replace the caller's
    ''' reference.
    ''' </summary>
    Public Delegate Sub CommonAreaSelectedEventHandler(ByRef ca As Common_Objects.CommonArea)
    Public Delegate Sub SubGroupDoubleClickedEventHandler(ByRef sg As Common_Objects.Group, X As Integer, Y As Integer)
    Public Delegate Sub SubGroupSelectedEventHandler(ByRef sg As Common_Objects.Group)
    Public Delegate Sub ToggleModeChangedEventHandler(mmode As AlmeVo.Enums.PlatMapModes)
    Public Delegate Sub ToggleStateChangedEventHandler(ts As AlmeVo.Enums.ToggleStates)
    Public Delegate Sub UnitDoubleClickedEventHandler()
    Public Delegate Sub UnitSelectedEventHandler(ByRef u As Common_Objects.Unit)

    ''' <summary>
    ''' Custom and Normal take the implicit values 0 and 1, so the explicit Compliance = 2 keeps the
    ''' sequence unbroken.
    ''' </summary>
    Public Enum Views
        Custom
        Normal
        ' The compliance view of the plat map.
        Compliance = 2
    End Enum

#Region "Maps"
    ''' <summary>
    ''' Each member matches one zoom menu item handled by ZoomChanged, with FitToScreen as the
    ''' default value 0.
    ''' </summary>
    Private Enum ZoomStates
        FitToScreen
        ActualSize
        pct800
        pct400
        pct200
        pct100
        pct75
        pct50
        pct25
    End Enum

    ''' <summary>
    ''' One handler serves all nine zoom items and chooses by the clicked item's Name string, so
    ''' renaming a menu item in the designer makes its case stop matching without any error.
    ''' </summary>
    Private Sub ZoomChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnu800.ItemClick, mnu400.ItemClick, mnu200.ItemClick, mnu100.ItemClick, FitToScreenToolStripMenuItem.ItemClick, ActualSizeToolStripMenuItem.ItemClick, mnu75.ItemClick, mnu50.ItemClick, mnu25.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim _timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Every item is unchecked first so that only the clicked one ends up checked, which
            ' makes the menu act like a radio group.
            FitToScreenToolStripMenuItem.Checked = False
            ActualSizeToolStripMenuItem.Checked = False
            mnu800.Checked = False
            mnu400.Checked = False
            mnu200.Checked = False
            mnu100.Checked = False
            mnu75.Checked = False
            mnu50.Checked = False
            mnu25.Checked = False

            ' There is no Case Else, so a name not listed leaves zs unchanged while every check
            ' mark stays cleared.
            Select Case e.Item.Name
                Case "FitToScreenToolStripMenuItem"
                    FitToScreenToolStripMenuItem.Checked = True
                    zs = ZoomStates.FitToScreen
                Case "ActualSizeToolStripMenuItem"
                    ActualSizeToolStripMenuItem.Checked = True
                    zs = ZoomStates.ActualSize
                Case "mnu800"
                    mnu800.Checked = True
                    zs = ZoomStates.pct800
                Case "mnu400"
                    mnu400.Checked = True
                    zs = ZoomStates.pct400
                Case "mnu200"
                    mnu200.Checked = True
                    zs = ZoomStates.pct200
                Case "mnu100"
                    mnu100.Checked = True
                    zs = ZoomStates.pct100
                Case "mnu75"
                    mnu75.Checked = True
                    zs = ZoomStates.pct75
                Case "mnu50"
                    mnu50.Checked = True
                    zs = ZoomStates.pct50
                Case "mnu25"
                    mnu25.Checked = True
                    zs = ZoomStates.pct25
            End Select

            ' This must run after zs is set, because the resize uses the newly chosen zoom state.
            Call SizePlatImage()
        Catch EX As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), EX)
            Throw
        Finally
            _timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _timer.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

    Private Sub tscboMapTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscboMapTypes.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim _timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' The indicator is usable only when the value is "Normal View"; any other value,
            ' including no selection, disables it.
            If tsbMapTypes.EditValue = "Normal View" Then
                tsbIndicator.Enabled = True
            Else
                tsbIndicator.Enabled = False
            End If

            ReloadPlatImage(False)
        Catch EX As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), EX)
            Throw
        Finally
            _timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _timer.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Item availability is worked out again each time the menu opens, so it matches the current
    ''' selection and the user's roles at that moment.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Plat Map", New Object() {sender, e}, False)
        Dim _timer As Stopwatch = Stopwatch.StartNew()
        Try

            OpenViolationToolStripMenuItem.Enabled = True
            NewViolationToolStripMenuItem.Enabled = True
            ViewViolationHistoryToolStripMenuItem.Enabled = True
            ' The role checks set the starting state, and the checks below can only turn items
            ' off, never back on.
            mniArcRequest.Enabled = gUsr.CheckRoleProperty("Manage Architectural Items")
            NewMaintenanceIssueToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Manage Maintenance Problems")

            ' The violation items and the architectural request need a current unit, so without
            ' one they are disabled even when the role allows them.
            If gCore.CurrentUnit Is Nothing Then
                OpenViolationToolStripMenuItem.Enabled = False
                NewViolationToolStripMenuItem.Enabled = False
                ViewViolationHistoryToolStripMenuItem.Enabled = False
                mniArcRequest.Enabled = False
            End If

            ' The maintenance item needs something to attach to: an ad hoc point, a common area or
            ' a unit. If any one is present, the item keeps the result of the role check.
            If AdhocPoint = Nothing And gCore.CurrentCommonArea Is Nothing And gCore.CurrentUnit Is Nothing Then
                NewMaintenanceIssueToolStripMenuItem.Enabled = False
            End If

        Catch EX As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), EX)
            Throw
        Finally
            _timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _timer.ElapsedMilliseconds, "Dashboard Toolboxes.Plat Map")
        End Try
    End Sub

End Class
