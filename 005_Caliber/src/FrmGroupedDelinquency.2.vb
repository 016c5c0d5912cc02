' Builds the grouped delinquency window from a dataset and a summary row supplied by the caller.
' The constructor keeps both, reads the stage from the summary row, loads the summary and actions,
' and hides the save button. LoadPrimaryContact fetches one account's primary contact through a
' stored procedure and stores it in the form-level primary-contact field. LoadPrimaryContact and
' the Load handler use the same timing wrapper: an enter log, a fault log that rethrows, and an
' elapsed-time log in Finally.
Imports CaliberData
Imports CaliberData.Extensions
Imports DevExpress.CodeParser
Imports DevExpress.XtraCharts.Native
Imports System.ComponentModel
Imports System.Deployment.Internal.CodeSigning
Imports System.Reflection
Imports System.Web.UI.WebControls
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports AP_MCB_Print_Common.Current
Imports APConstants
Imports CaliberData.Enumerations
Imports CommonClasses.File.Html
Imports Common_Objects
Imports AlmeVo
Imports Microsoft.Reporting.WinForms
Imports SharedObjects

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Variables"
    ''' <summary>
    ''' Set in the constructor from the summary row's StageID, passed through iNull with a fallback
    ''' of 0.
    ''' </summary>
    Dim mMostAdvancedStageID As Integer = 0
    Private pjItems As New List(Of PrintLetterJobItem)
    Private WithEvents bwPrepPrinting As BackgroundWorker
    Dim bPrintPrepSuccess As Boolean = False
    Dim mChanged As Boolean = False
    Dim mbActionsLoaded As Boolean = False
    Dim mbDocsLoaded As Boolean = False
    Dim mbFeesLoaded As Boolean = False
    Dim mbInfoLoaded As Boolean = False
    Dim mbNotesLoaded As Boolean = False
    Dim mbChargesLoaded As Boolean = False
    Dim mbSummaryLoaded As Boolean = False
    Private WithEvents fStatus As frmStatus
#End Region

#Region "Form Control"
    Public Sub New(ByVal ds As DataSet, ByVal summDR As DataRow)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = Favicon

        ' The dataset and summary row are stored before LoadSummary and LoadActions run, so those
        ' loads work against the caller's data.
        mIncomingDS = ds
        mSummaryDR = summDR

        mMostAdvancedStageID = iNull(summDR("StageID"), 0, True)
        LoadSummary()

        ' Add any initialization after the InitializeComponent() call.
        LoadActions(False)

        btnSave.Visible = False

    End Sub

    Private Sub LoadPrimaryContact(UnitAccountID As Integer)
        Const MethodName As String = "LoadPrimaryContact"
        ' The MethodInfo is found by name plus a single Integer parameter, so renaming this method
        ' or changing its parameters makes GetMethod return Nothing for every logging call here.
        LoggingService.MethodTimeLogger.Enter(
            GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing),
            "Toolboxes.Delinquency Viewer.Grouped Delinquency",
            New Object() {UnitAccountID}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            'Load Primary Contact from Account
            Dim mDS As New DataSet
            Dim ErrMsg As String = "", sSQL As String = ""
            ' The account ID is concatenated into the command text after iNull, which is given 1
            ' as its fallback.
            sSQL = "EXEC LoadPrimaryContact " & iNull(UnitAccountID, 1, True)
            ' On failure the error text is shown, and the primary-contact field keeps whatever
            ' value it already had.
            If Not DT.SelectFill(sSQL, "PC", mDS, ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
            Else
                ' Only the first returned row is used because Exit For follows the assignment.
                ' With no rows, the field is left unchanged.
                For Each RW As DataRow In mDS.Tables("PC").Rows
                    Dim c As CommonClasses.Contact = New CommonClasses.Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), RW, False)
                    Dim PC As UnitAccountContact = New UnitAccountContact
                    PC.Contact = c
                    ' The ID is read only when the result set has that column; otherwise the new
                    ' object keeps its default.
                    If RW.Table.Columns.Contains("UnitAccountContactID") Then PC.UnitAccountContactID = CInt(iNull(RW.Item("UnitAccountContactID"), 0, True))
                    ' Each flag goes through bNull with a fallback of 0 and then CBool.
                    PC.IsOccupant = CBool(bNull(RW.Item("IsOccupant"), 0, True))
                    PC.IsOwner = CBool(bNull(RW.Item("IsOwner"), 0, True))
                    PC.IsPrimary = CBool(bNull(RW.Item("IsPrimary"), 0, True))
                    PC.IsPrimaryOccupant = CBool(bNull(RW.Item("IsPrimaryOccupant"), 0, True))
                    mCurUnitAccountPrimaryContact = PC
                    Exit For
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            ' The exception is rethrown after the fault is logged, so callers still see it.
            Throw
        Finally
            ' The timer is stopped and the elapsed time logged whether the query succeeded or
            ' threw.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub


    Private Sub FrmGroupedDelinquency_Load(sender As Object, e As EventArgs) Handles Me.Load
        Const MethodName As String = "FrmGroupedDelinquency_Load"
        LoggingService.MethodTimeLogger.Enter(
            GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
            "Toolboxes.Delinquency Viewer.Grouped Delinquency",
            New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Returns the pointer to the default cursor once the form has loaded, inside the same
            ' logging wrapper.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                GetType(FrmGroupedDelinquency).GetMethod(MethodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing),
                sw.ElapsedMilliseconds,
                 "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try

    End Sub

#End Region

End Class
