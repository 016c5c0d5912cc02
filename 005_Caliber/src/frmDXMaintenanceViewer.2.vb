' Sets up the shared state and lifecycle of a maintenance viewer user control: its display flags,
' background workers, print job list, saved location IDs and default sort. The constructor builds
' the maintenance viewer settings, renames legacy column names inside them, and only then calls
' LoadSettings. When the control is disposed, it detaches from the factory's MaintenanceSaved
' event. That handler wraps its work in MethodTimeLogger calls so both faults and elapsed time get
' logged.
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.Export
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports Alerts.Views
Imports Alerts.Business_Logic
Imports Alerts.Objects
Imports LoggingService

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Variables"

    Dim mh As String = ""

    'Variable that notes whether the window is readonly (pipeline)
    Dim bReadOnly As Boolean = False
    Dim bShowUnitNumber As Boolean = False
    Dim bSuppressLoad As Boolean = True
    Dim bAllChecked As Boolean = True
    Dim picCount As Int32 = 0
    'Viewer settings that define what to show
    Private bIsLoading As Boolean = True

    'Background workers for loading data, logging answers, merging PDFs
    Private WithEvents bwLoad As BackgroundWorker
    Private WithEvents bwLog As BackgroundWorker
    Private WithEvents bwSort As BackgroundWorker
    Private WithEvents bwMerge As BackgroundWorker
    Private WithEvents bwLabels As BackgroundWorker
    Private WithEvents bwReport As BackgroundWorker

    'Status label
    Public WithEvents fStatus As Common_Objects.frmStatus

    'Datasets and data tables
    Dim dsP As New DataSet

    'Holds values representing where the user last was prior to closing
    Private UnitID As Integer = 0
    Private GroupID As Integer = 0
    Private ClientID As Integer = 0
    Private DivisionID As Integer = 0

    Private bLoadCancelled As Boolean = False
    Private CheckStatus As String = "Check All"

    Private cAltColor As Color = Color.FromArgb(242, 241, 230)

    ''' <summary>
    ''' Unless changed elsewhere, rows start sorted on ProblemDate in descending order, so the
    ''' newest problems come first.
    ''' </summary>
    Private sortColumn As String = "ProblemDate"
    Private sortDirection As ListSortDirection = ListSortDirection.Descending

    Private bIncludePics As Boolean = False
    Private bShowLatestActionOnly As Boolean = False

    Dim pjItems As New List(Of Common_Objects.PrintLetterJobItem)
    Private WithEvents bwPrepPrinting As BackgroundWorker
    Private WithEvents cppe As CaliberPrinting.PrintEngine

    Private bPrintPrepSuccess As Boolean = False
    Private bMulti As Boolean = False
    Private mMaxPrintJobItemCount As Int32 = 30
    Private bClosingProblems As Boolean = False
    Dim bManualChange As Boolean = False
    Dim mAtHome As Boolean = False
    Dim mExcludeAutoLoad As Boolean = False
    Private bCancelCheck As Boolean = False
    Private _ShowNonBoardOK As Boolean = False

#End Region


    ''' <summary>
    ''' The rename pass has to finish before LoadSettings runs, so that LoadSettings sees only the
    ''' current column name.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        vs = New Common_Objects.ViewerSettings(Common_Objects.ViewerSettings.ViewerTypes.Maintenance, True)
        'Handles a change in the property names so we don't get errors loading initial settings
        If Not vs.DisplayColumns Is Nothing Then
            ' Contains followed by IndexOf rewrites only the first match. For example,
            ' {"Unit","DeadlineDate"} becomes {"Unit","DeadlineDateString"}. If both old names are
            ' present, both end up as DeadlineDateString.
            If vs.DisplayColumns.Contains("DeadlineDate") Then
                Dim iIndex As Integer = vs.DisplayColumns.IndexOf("DeadlineDate")
                vs.DisplayColumns(iIndex) = "DeadlineDateString"
            End If
            If vs.DisplayColumns.Contains("Deadline") Then
                Dim iIndex As Integer = vs.DisplayColumns.IndexOf("Deadline")
                vs.DisplayColumns(iIndex) = "DeadlineDateString"
            End If
        End If
        LoadSettings()
    End Sub

#Region " Window Events "

    ''' <summary>
    ''' Runs once when the control is disposed. The Enter, Fault and Log calls bracket the work with
    ''' timing from a Stopwatch.
    ''' </summary>
    Private Sub frmMaintenanceViewer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Detaching the handler stops the shared factory event from calling
            ' UpdateMaintenanceProblem on a disposed control or keeping a reference to it.
            RemoveHandler EventFactory.Factory.MaintenanceSaved, AddressOf UpdateMaintenanceProblem
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' The exception is rethrown after being logged, and the Finally block still records
            ' the elapsed milliseconds.
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

End Class
