' Shows the workflow log and the general ledger postings for a single invoice, and can open an
' "Invoice Log" report from them. The constructor stores the invoice ID. Load then runs the two
' stored-procedure loaders, which build grid rows from the results. The first Activated event
' clears both grid selections. The report button passes the two grid controls themselves to the
' report. Every method except the constructor wraps its work in MethodTimeLogger Enter, Fault and
' Log calls with a stopwatch, and rethrows any error after logging it.
Imports CommonObjects
Imports AlmeVo
Imports ControlsLib
Public Class frmInvoiceLog
    ''' <summary>
    ''' Set once in the constructor and read by both loaders. Only LoadLogs checks that it is above
    ''' zero.
    ''' </summary>
    Private mInvoiceID As Integer

    Public Sub New(ByVal invID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.

        mInvoiceID = invID
        ' On a modal form, any DialogResult other than None closes the form, so it starts as None.
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the selection
    ''' clearing to the first activation. A selection the user makes later is left alone.
    ''' </summary>
    Private bIsFirst As Boolean = True

    Private Sub frmInvoiceLog_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If bIsFirst Then
                ' This runs after Load has filled both grids, so no first row is left highlighted
                ' when the form first appears.
                dgLog.ClearSelection()
                dgGL.ClearSelection()
                bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmInvoiceLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Call LoadLogs()
            Call LoadGLEntries()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadLogs()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' For an ID of zero or less, no query runs and dgLog is not cleared, but SetProperties
            ' below still runs.
            If mInvoiceID > 0 Then

                Dim DTSet As New DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                ' The value returned by iNull is appended directly to the EXEC text.
                sSQL = "EXEC LoadInvoiceLogEntries " & xNullFunctions.iNull(mInvoiceID, 1, True)

                ' SelectFill puts the results into a table named "L", which the loop below reads
                ' back by that name.
                Call Globals.DT.SelectFill(sSQL, "L", DTSet, sError)

                dgLog.Rows.Clear()
                For Each r As DataRow In DTSet.Tables("L").Rows
                    Dim sAction As String = xNullFunctions.sNull(r.Item("Action"), 0, True)
                    Dim dgRow As New DJDataGridViewRow

                    ' A numeric action code is replaced by the matching WorkFlowActionTypes member
                    ' name, so "3" becomes the name of the member whose value is 3. Enum.GetName
                    ' returns Nothing when no member has that value. Non-numeric text is kept as
                    ' stored.
                    If IsNumeric(sAction) Then
                        sAction = System.Enum.GetName(GetType(Enums.WorkFlowActionTypes), CInt(sAction))
                    End If

                    ' Keeps the full source DataRow with the grid row, not just the four displayed
                    ' values.
                    dgRow.Tag = r

                    ' The cell order is date, action, description, user, and it must match dgLog's
                    ' column order. The date is shown in the current culture's short date format.
                    dgRow.CreateCells(dgLog, New Object() {CDate(xNullFunctions.dNull(r.Item("ActionDate"), 0, True)).ToShortDateString, sAction, _
                                                           xNullFunctions.sNull(r.Item("Description"), 0, True), xNullFunctions.sNull(r.Item("User"), 0, True)})
                Next
            End If

            ' Runs whether or not a query was made.
            dgLog.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub LoadGLEntries()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim DTSet As New DataSet
            Dim sError As String = ""
            Dim iRowCount As Integer = 0
            Dim sSQL As String = ""
            ' Unlike LoadLogs, this runs the query for any invoice ID, including zero.
            sSQL = "EXEC LoadGLEntriesForInvoice " & xNullFunctions.iNull(mInvoiceID, 1, True)

            Call Globals.DT.SelectFill(sSQL, "TD", DTSet, sError)

            Dim dgRow As DJDataGridViewRow
            dgGL.Rows.Clear()

            For Each r As DataRow In DTSet.Tables("TD").Rows
                dgRow = New DJDataGridViewRow()

                ' The counter starts at 1, so row 1 keeps the default colour, row 2 is AliceBlue,
                ' row 3 is default, and so on.
                iRowCount += 1
                If iRowCount Mod 2 = 0 Then
                    dgRow.DefaultCellStyle.BackColor = Color.AliceBlue
                End If
                dgRow.Tag = r

                ' The Debit flag picks the column for the amount. With Debit true and Amount
                ' 125.5, the debit cell gets the amount formatted as currency in the current
                ' culture and the credit cell gets "". With Debit false the two are swapped. IIf
                ' evaluates both branches, so FormatCurrency runs twice on every row.
                dgRow.CreateCells(dgGL, New Object() {CDate(xNullFunctions.dNull(r.Item("PostingDate"), 0, True)).ToShortDateString, xNullFunctions.sNull(r.Item("AccountName"), 0, True), xNullFunctions.sNull(r.Item("CostCenterName"), 0, True), xNullFunctions.sNull(r.Item("Description"), 0, True), IIf(xNullFunctions.bNull(r.Item("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(r.Item("Amount"), 0, True, Nothing)), ""), IIf(Not xNullFunctions.bNull(r.Item("Debit"), 0, True), FormatCurrency(xNullFunctions.decNull(r.Item("Amount"), 0, True, Nothing)), "")})
            Next
            ' Selection is cleared here and again on the first activation.
            dgGL.ClearSelection()
            dgGL.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' Setting Cancel closes the dialog when it is shown modally.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' Reset to None so the dialog stays open while the report is built and shown.
            Me.DialogResult = Windows.Forms.DialogResult.None

            ' Errors from building, running or showing the report end in this block. They are
            ' logged and shown to the user, not rethrown.
            Try
                Dim rptToOpen As Reports.InvoiceLog
                ' The report receives connection details built from Globals.DT and the current
                ' user, the two grid controls, and the title text.
                rptToOpen = New Reports.InvoiceLog(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgLog, dgGL, "Invoice Log")

                Dim sErr As String = ""
                rptToOpen.RunReport(sErr)
                ReportGenUtility.Functions.ShowReportViewer(rptToOpen, False)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmInvoiceLog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Redraws the gradient over the whole client area on every paint. Errors here are
            ' logged and rethrown like in the other handlers.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, watch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
