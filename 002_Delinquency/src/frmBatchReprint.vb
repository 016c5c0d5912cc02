' Lists delinquency letter print batches created on or after a chosen day and lets the user pick
' one to reprint, returning the choice through the dialog result and SelectedBatch. LoadBatches
' runs once from the constructor and again on each reload, querying a stored procedure with the
' picker's day and building one grid row per returned batch, tagged with its batch ID. Every
' handler wraps its work in the same timing pattern: it logs entry, starts a stopwatch, logs and
' rethrows any fault, and logs elapsed milliseconds in Finally.
Option Strict On
Option Explicit On
Imports System.Reflection
Public Class frmBatchReprint
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Defaulting to today means the first load, which runs a few lines later, only asks for
        ' batches since midnight today.
        dtpSince.Value = Date.Today
        btnSelect.Enabled = True
        ' Add any initialization after the InitializeComponent() call.
        LoadBatches()

    End Sub
  
    Private Sub LoadBatches()
        ' The empty Type array selects the parameterless overload; the same lookup is repeated in
        ' Fault and Log so all three entries name the same method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchReprint).GetMethod("LoadBatches", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", False)
        Dim sw = Stopwatch.StartNew
        Try

            Dim sCmd As String = ""
            Dim dsLetterData As New DataSet
            Dim params As System.Data.OleDb.OleDbParameter()

            Dim params_a As New ArrayList

            ' Rebuilding the date at 00:00 drops the picker's time of day, so a value of 14:30
            ' still covers the whole chosen day.
            Dim DateForDB As New Date(dtpSince.Value.Year, dtpSince.Value.Month, dtpSince.Value.Day, 0, 0, 0)

            params_a.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, DateForDB, "@SinceDate", ParameterDirection.Input, 0))

            ' The ArrayList holds untyped objects, so it is converted to the typed parameter array
            ' that ExecuteSPFill expects.
            params = CType(params_a.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

            ' On failure the text left in sCmd is shown to the user; Exit Sub still passes through
            ' Finally, so the timing is logged.
            If Not Globals.DT.ExecuteSPFill("LoadDelinquencyPrintBatches", params, "Batch", dsLetterData, sCmd) Then

                MsgBox(sCmd, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                ' Clearing first keeps a reload from stacking new rows on top of rows from an
                ' earlier load.
                dgMain.ClearDG()
                For Each row As DataRow In dsLetterData.Tables("Batch").Rows
                    Dim batch As New DelinquencyPrintBatch(row)
                    Dim printRowdgvr As New ControlsLib.DJDataGridViewRow
                    printRowdgvr.CreateCells(dgMain, batch.CreateDGVRCells)
                    ' The batch ID stored in Tag is what SelectedBatch later reads back, so a
                    ' row's Tag must stay an Integer.
                    printRowdgvr.Tag = batch.BatchID
                Next

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchReprint).GetMethod("LoadBatches", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchReprint).GetMethod("LoadBatches", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the first selected row's Tag; it is only meaningful after the dialog closes with OK,
    ''' because btnSelect_Click is the step that checks at least one row is selected, and indexing
    ''' an empty selection fails.
    ''' </summary>
    Public ReadOnly Property SelectedBatch As Integer
        Get
            Return CType(dgMain.SelectedRows(0).Tag, Integer)
        End Get
    End Property


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchReprint).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try


            ' Setting DialogResult on a modally shown form closes it, and Cancel tells the caller
            ' not to read SelectedBatch.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchReprint).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchReprint).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchReprint).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try
            ' This check guards SelectedBatch, which indexes SelectedRows(0) without testing for
            ' an empty selection.
            If dgMain.SelectedRows.Count = 0 Then
                MsgBox("You must select a batch to reprint before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                ' OK closes the modal dialog and signals the caller that SelectedBatch now holds a
                ' valid batch ID.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchReprint).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchReprint).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    Private Sub frmBatchReprint_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchReprint).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try
            ' The gradient is redrawn over the whole client area on every paint, so it covers the
            ' full form after a resize.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchReprint).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchReprint).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try

    End Sub

    
    Private Sub btnREload_Click(sender As System.Object, e As System.EventArgs) Handles btnREload.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmBatchReprint).GetMethod("btnREload_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew
        Try

            ' The reload picks up the picker's current value, because changing the date alone does
            ' not refresh the grid.
            LoadBatches()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmBatchReprint).GetMethod("btnREload_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmBatchReprint).GetMethod("btnREload_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub
End Class
