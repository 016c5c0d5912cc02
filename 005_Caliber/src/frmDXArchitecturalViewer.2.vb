' Sets up a user control for viewing architectural items and applies the user's saved viewer
' preferences and role permissions to its toolbar and menus. The constructor builds the designer
' controls and creates the viewer settings that the Load handler later reads. On Load, the handler
' clears the status captions, sets read-only state through LoadPermissions, then mirrors each
' saved preference onto its paired menu item and toolbar toggle. Both methods wrap their work in
' method-timing logging, reporting any fault before rethrowing it.
Imports CaliberPrinting
Imports Common_Objects
Imports SharedObjects
Imports DevExpress.XtraGrid.Views.Grid
Imports TimeTrackerInterface
Imports System.Reflection

Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Controls"

#End Region

#Region "Variables"
    Dim mh As String = ""
    Dim bReadOnly As Boolean = False
    Dim bShowUnitNumber As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared only when the Load handler runs.
    ''' </summary>
    Dim bSuppressLoad As Boolean = True
    Dim bAllChecked As Boolean = True
    Dim picCount As Integer = 0
    ''' <summary>
    ''' Stays True until the Load handler has applied every preference, so it remains True if that
    ''' handler throws first.
    ''' </summary>
    Dim bIsLoading As Boolean = True
#End Region

#Region "Status"
    Public WithEvents fStatus As frmStatus
#End Region

#Region "Backgroundworkers"
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLog As System.ComponentModel.BackgroundWorker
    Private WithEvents bwSort As System.ComponentModel.BackgroundWorker
    Private WithEvents bwMerge As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLabels As System.ComponentModel.BackgroundWorker
    Private WithEvents bwReport As System.ComponentModel.BackgroundWorker
#End Region

#Region "Dataset"
    Dim dsA As New DataSet
    Dim UnitID As Integer = 0
    Dim UnitAccountID As Integer = 0
    Dim GroupID As Integer = 0
    Dim ClientID As Integer = 0
    Dim DivisionID As Integer = 0
#End Region

#Region "Load Variables"
    Dim bLoadCancelled As Boolean = False
#End Region

#Region "Screen Variables"
    Dim CheckStatus As String = "Check All"
    Dim cAltColor As Color = Color.AliceBlue
    ''' <summary>
    ''' The default sort is ProcessStartDate descending, which puts the newest process first.
    ''' </summary>
    Dim sortColumn As String = "ProcessStartDate"
    Dim sortDirection As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Descending
    Dim bIncludePics As Boolean = False
    Dim pjItems As New List(Of PrintLetterJobItem)
#End Region
#Region "Print"
    Private WithEvents cppe As PrintEngine
    Private bPrintPrepSuccess As Boolean = False
    Private mMaxPrintJobItemCount As Integer = 30
#End Region

    Private _ShowNonBoardOK As Boolean = False

#Region "Initialize"
    Public Sub New()
        'Clr 02256
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        vs = New ViewerSettings(ViewerSettings.ViewerTypes.Arc, True)
    End Sub

    Private Sub frmArchitecturalViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter("Toolboxes.Architectural Viewer")
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Me.sbMain.Caption = String.Empty
            Me.sbMain2.Caption = String.Empty
            bSuppressLoad = False

            'get user prefs
            LoadPermissions()
            Me.ShowGridLinesToolStripMenuItem.Checked = vs.ShowGrid
            Me.tsbShowGridLines.Down = vs.ShowGrid
            Me.bbiBulkPrintMode.Checked = vs.BulkPrintMode
            Me.tsbBulkPrint.Down = vs.BulkPrintMode
            Me.AutoLoadToolStripMenuItem1.Checked = vs.AutoLoad
            ' The home-level option only matters when auto-load is on, so its item is enabled only
            ' then; its checked state below is still set from the saved setting either way.
            If vs.AutoLoad Then
                Me.AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
            Else
                Me.AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
            End If
            Me.AutoLoadAtHomeLevelToolStripMenuItem.Checked = vs.ExcludeHomeFromAutoLoad
            Me.tsbAutoLoad.Down = vs.AutoLoad
            Me.SortByNameToolStripMenuItem.Checked = vs.SortByStreetName

            ' The suite manager button is shown only in a cloud-hosted setup and hidden entirely
            ' otherwise.
            If gisCloudHosted Then
                BtnArchitecturalSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                BtnArchitecturalSuiteManager.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' Rethrows the original exception after it is logged, so the caller still sees the
            ' failure.
            Throw
        Finally
            ' The Finally block logs the elapsed time on both success and failure.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter("Toolboxes.Architectural Viewer")
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'set readonly status
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Architectural Items") Then
                bReadOnly = False
            Else
                bReadOnly = True
            End If

            If bReadOnly Then
                Me.tsbDelete.Enabled = False
                Me.tsbNew.Enabled = False
            Else
                Me.tsbDelete.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

#End Region

End Class
