' Holds the state of a DevExpress user control that shows violations: view flags, background
' workers, ID filters, print-job items and the print engine. The constructor loads the Violations
' viewer settings, swaps the "NextActionDate" display column for "NextActionDateString", and only
' then calls LoadSettings. When the control is disposed, it detaches UpdateViolation from the
' shared ViolationSaved event, and that step is timed and logged.
Imports System.ComponentModel
Imports System.Deployment.Application
Imports Caliber.Reports
Imports iTextSharp.text.pdf
Imports CaliberPrinting
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private mh As String = ""
    Private bReadOnly As Boolean = False
    Private bShowUnitNumber As Boolean = False
    Private bSuppressLoad As Boolean = True
    Private bAllChecked As Boolean = True
    Private picCount As Integer = 0

    ''' <summary>
    ''' Tracks whether the form is still loading.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' With WithEvents, Handles clauses can bind to these workers, but each stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker
    Private WithEvents bwLog As BackgroundWorker
    Private WithEvents bwSort As BackgroundWorker
    Private WithEvents bwMerge As BackgroundWorker
    Private WithEvents bwLabels As BackgroundWorker
    Private WithEvents bwReport As BackgroundWorker

    ''' <summary>
    ''' Status form for the main class.
    ''' </summary>
    Public WithEvents fStatus As Common_Objects.frmStatus
    Public WithEvents fStatusComplex As Common_Objects.frmStatusComplex

    ''' <summary>
    ''' Empty dataset, used for loading/filtering of data for the viewer.
    ''' </summary>
    Private dsV As New DataSet

    Private UnitID As Integer = 0
    Private GroupID As Integer = 0
    Private ClientID As Integer = 0
    Private DivisionID As Integer = 0

    Private bLoadCancelled As Boolean = False
    Private CheckStatus As String = "Check All"
    Private cAltColor As System.Drawing.Color = System.Drawing.Color.FromArgb(235, 255, 237)
    ''' <summary>
    ''' The default sort puts the newest ViolationDate first.
    ''' </summary>
    Private sortColumn As String = "ViolationDate"
    Private sortDirection As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Descending
    Private bShowRequiredAction As Boolean = False
    Private bIncludePics As Boolean = False
    Private bShowLatestActionOnly As Boolean = False

    Private mMaxPrintJobItemCount As Integer = 30
    ''' <summary>
    ''' Holds letter jobs to be processed.
    ''' </summary>
    Private pjItems As New List(Of Common_Objects.PrintLetterJobItem)

    ''' <summary>
    ''' BW worker used for containing the print prep process.
    ''' </summary>
    Private bwPrepPrinting As New BackgroundWorker

    ''' <summary>
    ''' PrintEngine object used for creating PDF documents.
    ''' </summary>
    Private WithEvents cppe As PrintEngine
    Private bPrintPrepSuccess As Boolean = False
    Private bSavePrepSuccess As Boolean = False
    Private bPrintAndTransmitGood As Boolean = True

    Private bShowLastStatusChangeOrLetter As Boolean = False
    Private bShowLastActionPerson As Boolean = False

    Private bMulti As Boolean = False

    Private bClosingViolations As Boolean = False
    Private bManualChange As Boolean = False
    Private mAtHome As Boolean = False

    Private mExcludeAutoLoad As Boolean = False

    'Cancel check
    Private bCancelCheck As Boolean = False

    Private _ShowNonBoardOK As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run before anything touches the designer controls, and the column
    ''' swap must come before LoadSettings so the settings it reads already use the string column.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        vs = New Common_Objects.ViewerSettings(Common_Objects.ViewerSettings.ViewerTypes.Violations, True)
        ' DisplayColumns may be Nothing. IndexOf finds only the first match, and the swap happens
        ' in place so the column keeps its position; for example,
        ' {"ViolationDate","NextActionDate"} becomes {"ViolationDate","NextActionDateString"}.
        If vs.DisplayColumns IsNot Nothing AndAlso vs.DisplayColumns.Contains("NextActionDate") Then
            Dim idx As Integer = vs.DisplayColumns.IndexOf("NextActionDate")
            vs.DisplayColumns(idx) = "NextActionDateString"
        End If
        LoadSettings()
    End Sub

    ''' <summary>
    ''' The factory event outlives this control, so removing the handler here stops UpdateViolation
    ''' from being called on a disposed viewer.
    ''' </summary>
    Private Sub frmMaintenanceViewer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' GetMethod finds this handler by name and by its (Object, EventArgs) signature, so the
        ' string and the parameter types must change whenever the method is renamed or its
        ' signature changes.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXViolationViewer).GetMethod("frmMaintenanceViewer_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            RemoveHandler EventFactory.Factory.ViolationSaved, AddressOf UpdateViolation
            ' The Finally block still runs after this Return, so the elapsed time is always
            ' logged.
            Return
        Catch ex As Exception
            ' The fault is recorded first, and then the bare Throw rethrows the exception with its
            ' original stack trace.
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXViolationViewer).GetMethod("frmMaintenanceViewer_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXViolationViewer).GetMethod("frmMaintenanceViewer_Disposed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
