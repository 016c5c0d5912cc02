' Shows the rows of the caller's "Delinquency" table in a grid with a leading checkbox column,
' lets the user untick rows, and on Process removes the unticked rows from that same table before
' closing with OK. Load builds one grid row per data row through LoadParams and keeps the source
' DataRow in the grid row's Tag, which is how Process finds the row to remove. The caller reads
' the pruned table back through the DataSet property once the dialog returns. Each event handler
' except Paint wraps its work in MethodTimeLogger Enter, Fault and Log calls timed by a Stopwatch,
' all under the same category string.
Imports AlmeVo

Public Class frmDelinquencyFeeList
    ''' <summary>
    ''' Refers to the same DataSet object the caller passed in, so removals made by btnProcess_Click
    ''' change the caller's table directly.
    ''' </summary>
    Private mDS As DataSet

    Public Sub New(ByVal ds As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDS = ds
    End Sub

    ''' <summary>
    ''' Returns that same object; after an OK result its "Delinquency" table holds only the rows
    ''' that were left checked.
    ''' </summary>
    Public ReadOnly Property DataSet As DataSet
        Get
            Return mDS
        End Get
    End Property

    Private Sub frmLateFeeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The method is found by reflection from a name string and parameter types, so renaming
        ' the method or changing its parameters means updating every such string in the method, or
        ' GetMethod finds nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("frmLateFeeList_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The table must be named exactly "Delinquency"; if it is missing, the lookup yields
            ' Nothing, the loop throws, and the exception is logged and rethrown.
            For Each dr As DataRow In mDS.Tables("Delinquency").Rows
                Dim dgrow As New DataGridViewRow
                ' CreateCells fills cells in column order, so the array from LoadParams must line
                ' up with the grid's columns, checkbox first.
                dgrow.CreateCells(Me.dgLateFees, LoadParams(dr))
                ' Keeping the DataRow itself lets btnProcess_Click remove exactly this row without
                ' matching on displayed values.
                dgrow.Tag = dr
                Me.dgLateFees.Rows.Add(dgrow)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("frmLateFeeList_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("frmLateFeeList_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    ''' <summary>
    ''' Builds twelve cell values in column order: True so every row starts checked, seven text
    ''' fields, the amount as currency text, the posting date as a short date, and the last payment
    ''' amount and date as text.
    ''' </summary>
    Private Function LoadParams(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("LoadParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), "Shared.Manual Delinquency Post", New Object() {dr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim paramList As New ArrayList
            paramList.Add(True)
            paramList.Add(xNullFunctions.sNull(dr("Stage Name"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("Stage Code"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("ClientName"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("Group"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("Account Number"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("Homeowner"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("Unit"), 0, True))
            ' The amount cell holds formatted text rather than a number, so sorting the grid on
            ' this column orders it as text.
            paramList.Add(Functions.FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            ' The date is converted in its own Try so that one bad posting date does not fail the
            ' whole row.
            Try
                paramList.Add(CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True)).ToShortDateString)
            Catch ex As Exception
                ' Nine values are in the list before the date; if conversion fails the count is
                ' still 9, so "" becomes value 10 and the last two values keep positions 11 and
                ' 12.
                If paramList.Count <> 10 Then
                    paramList.Add("")
                End If
            End Try
            paramList.Add(xNullFunctions.sNull(dr("LastPaymentAmount"), 0, True))
            paramList.Add(xNullFunctions.sNull(dr("LastPaymentDate"), 0, True))

            Return paramList.ToArray
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("LoadParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("LoadParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Function

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("btnProcess_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                For Each dgr As DataGridViewRow In dgLateFees.Rows
                    ' A row is kept only when its checkbox cell holds True; any other value
                    ' removes the source DataRow from the table. The loop walks grid rows rather
                    ' than the table, so removing DataRows does not disturb it.
                    If Not CType(dgr.Cells.Item(0), DataGridViewCheckBoxCell).Value = True Then
                        mDS.Tables("Delinquency").Rows.Remove(dgr.Tag)
                    End If
                Next
                ' Commits the table so the caller gets the remaining rows with no pending row
                ' states.
                mDS.Tables("Delinquency").AcceptChanges()
            Catch ex As Exception
                ' A failure here is shown to the user and the dialog stays open with no
                ' DialogResult set, so the outer Catch never logs it.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try
            ' Setting DialogResult closes a modal form and tells the caller to read the pruned
            ' DataSet.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("btnProcess_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("btnProcess_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Closes the form without touching the DataSet, so every original row remains.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub

    ''' <summary>
    ''' Value the next checkbox-header click writes to every row. It starts False because rows start
    ''' checked, so the first click unticks all rows, the second ticks them all, and so on.
    ''' </summary>
    Dim bChecked As Boolean = False

    Private Sub dgLateFees_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgLateFees.ColumnHeaderMouseClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_ColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clears the selection so that a header click does not also leave columns highlighted.
            dgLateFees.ClearSelection()
            If e.ColumnIndex = 0 Then
                If e.RowIndex = -1 Then
                    For Each dgr As DataGridViewRow In dgLateFees.Rows
                        dgr.Cells(0).Value = bChecked
                    Next
                End If
                ' The toggle happens only for header clicks on the checkbox column; clicks on
                ' other headers leave the next state unchanged.
                bChecked = Not bChecked
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_ColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_ColumnHeaderMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub
    ''' <summary>
    ''' Repaints the gradient background over the whole client area; unlike the other handlers it is
    ''' not timed or logged.
    ''' </summary>
    Private Sub frmDelinquencyFeeList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Horizontal)
    End Sub

    Private Sub dgLateFees_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgLateFees.CellContentClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), "Shared.Manual Delinquency Post", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelinquencyFeeList).GetMethod("dgLateFees_CellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Manual Delinquency Post")
        End Try
    End Sub
End Class
