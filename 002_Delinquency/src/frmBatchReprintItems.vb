' Shows one delinquency print batch as a checklist so the user can pick which items to reprint.
' The constructor loads the batch's rows through a stored procedure, wraps each row in a
' DelinquencyBatchPrintItem and adds it to clbItems already checked. The caller shows the form as
' a dialog, and on an OK result reads SelectedPrintItems. Each handler follows the same pattern:
' log entry with its MethodInfo, time the body with a Stopwatch, log and rethrow any exception,
' and log the elapsed time in Finally.
Imports System.Reflection
Imports CommonClasses
Imports Delinquency.Globals
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Public Class frmBatchReprintItems
    Inherits XtraForm

    ''' <summary>
    ''' Builds a new ArrayList on every read from whatever is checked at that moment, so later
    ''' changes to the checklist do not alter a list already returned. With nothing checked it
    ''' returns an empty list, not Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedPrintItems As ArrayList

        Get
            Dim sel As New ArrayList
            ' The range runs to Count - 1, so zero checked items skips the loop entirely.
            For i = 0 To clbItems.CheckedItems().Count - 1
                sel.Add(clbItems.CheckedItems()(i))
            Next

            Return sel
        End Get

    End Property


    ''' <summary>
    ''' The batch is loaded during construction, so the checklist is filled before the form is ever
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal batchID As Integer)
        Call InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Must follow InitializeComponent, because LoadItems adds to clbItems, which that call
        ' creates.
        Call LoadItems(batchID)
    End Sub

    ''' <summary>
    ''' Any failure from the stored procedure is shown to the user and leaves the checklist empty
    ''' rather than throwing. Unexpected exceptions are logged as faults and rethrown to the
    ''' constructor's caller.
    ''' </summary>
    Private Sub LoadItems(ByVal batchID As Integer)

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("LoadItems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {batchID}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim msg As String = ""

            Dim ds As New DataSet
            Dim p As OleDb.OleDbParameter()
            Dim plist As New ArrayList

            ' The single input parameter is the batch ID under the name @BatchID, which the stored
            ' procedure expects.
            plist.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, batchID, "@BatchID", ParameterDirection.Input, 0))


            ' Converts the ArrayList into the typed OleDbParameter array that ExecuteSPFill takes.
            p = CType(plist.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

            ' On a False result msg holds the error text to show. Exit Sub still passes through
            ' Finally, so the timing is logged on this path too.
            If Not Globals.DT.ExecuteSPFill("LoadDelinquencyPrintBatchItems", p, "Batch", ds, msg) Then
                MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Each row becomes one checklist entry. For example, a batch returning 3 rows gives 3
            ' entries, all checked, so SelectedPrintItems returns 3 items until the user unchecks
            ' some.
            For Each dr As DataRow In ds.Tables("Batch").Rows

                Dim item As New DelinquencyBatchPrintItem(dr)
                clbItems.Items.Add(item, True)
            Next
        Catch ex As Exception
            ' The name string and type array must match this method's signature, or GetMethod
            ' returns Nothing. The same holds for every handler below.
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("LoadItems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), ex)
            ' A bare Throw rethrows the same exception and keeps its original stack trace.
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("LoadItems", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the gradient over the whole client area on every Paint event.
    ''' </summary>
    Private Sub frmBatchReprint_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Linear)


        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("frmBatchReprint_Paint", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the OK result only when at least one item is checked, so a caller that gets OK can
    ''' expect SelectedPrintItems to be non-empty.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' With nothing checked the form stays open and the result is left unchanged.
            If clbItems.CheckedItems().Count = 0 Then
                MsgBox("You have not selected any items to print.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Setting DialogResult on a form shown with ShowDialog closes it and returns this
            ' value to the caller.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' A Cancel result tells the caller to ignore the checklist.
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on any change to the box, whether the user checks or unchecks it, and in both cases
    ''' every item is checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCheckAll.CheckedChanged

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("chkCheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            clbItems.CheckAll()
            ' Resets the box to checked after it runs, so the next click unchecks it and runs this
            ' handler again.
            Me.chkCheckAll.Checked = True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("chkCheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("chkCheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the check-all handler: any change to this box clears every item.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkUncheckAll.CheckedChanged

        'Get the Method parameters and Log
        MethodTimeLogger.Enter(GetType(frmBatchReprintItems).GetMethod("chkUncheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        'Get the stopwatch for timing
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            clbItems.UnCheckAll()
            ' Resets the box to unchecked after it runs, so the next click checks it and runs this
            ' handler again.
            Me.chkUncheckAll.Checked = False
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmBatchReprintItems).GetMethod("chkUncheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            'Stop and log how long this took
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmBatchReprintItems).GetMethod("chkUncheckAll_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub
End Class
