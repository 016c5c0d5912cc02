' Shows the memorized (recurring) invoices of the current user's assigned clients in a grid,
' filtered by checked clients, checked categories and two optional date checks. Load fills the
' client and category checklists first, then reads invoice rows through a stored procedure into a
' cache nested by client, category and recurrence, and builds grid rows from that cache. Once the
' cache holds data, later loads redraw from it without going back to the database. A role check in
' the constructor decides read-only mode, which Load applies by disabling the generate and edit
' actions. When DT.UseNewAPProcess() is false, display is handed to LoadRecurringInvoicesOLD
' instead.
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Stays True until Load has filled the lists and cache and set the date picker.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Makes the grid setup in Activated run on the first activation only, since Activated fires
    ''' each time the form regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private bSelect As Boolean = False
    Private curCIdx As Integer = -1
    Private curCatIdx As Integer = -1
    Private bCheckChange As Boolean = False
    ''' <summary>
    ''' Set once in the constructor from the user's roles and applied in Load.
    ''' </summary>
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' Cache nested by client ID, then category ID, then recurrence ID, down to the source DataRow.
    ''' Each triple holds one row, and the first row read for a triple is kept.
    ''' </summary>
    Private _memorizedInvoices As New Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of Integer, DataRow)))

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Either role is enough to allow editing. Only a user with neither gets read-only mode.
        ' Or, unlike OrElse, runs both role checks even when the first passes.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Recurring Invoices", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Memorized Invoices", True) Then
            bReadOnly = False
        Else
            bReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Clearing the selection and resizing columns wait until activation, after Load has filled the
    ''' grid.
    ''' </summary>
    Private Sub frmRecurringInvoices_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
            If bIsFirst Then
                dgMain.ClearSelection()
                dgMain.AutoResizeColumns()
                dgMain.Focus()
                bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Sub


    ''' <summary>
    ''' Order matters: LoadLists must run before LoadRecurringInvoices, because the display step
    ''' reads which clients and categories are checked.
    ''' </summary>
    Private Sub frmRecurringInvoices_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
            dgMain.Columns.Item(0).HeaderText = "Selected"
            ' The tooltip labels the header of the checkbox column as a way to uncheck every row.
            dgMain.Columns.Item(0).HeaderCell.ToolTipText = "Uncheck All"

            LoadLists()
            LoadRecurringInvoices()

            ' Defaults the last-used cutoff to the 1st of the current month, so with the filter
            ' on, only invoices last dated before this month pass. It is set after the first
            ' display, which used the picker's earlier value.
            dpLastUsedBefore.Value = New Date(Now.Year, Now.Month, 1)
            bIsLoading = False

            'Function that prevents sorting on a certain column in datagridview
            'needs to be called after items are added and after the datasource is bound
            dgMain.DisableSortingForColumn(0)

            ' Only the buttons and menu items that change data are disabled, so a read-only user
            ' can still view and filter.
            If bReadOnly Then
                btnGenerateInvoices.Enabled = False
                EditDescriptionToolStripMenuItem.Enabled = False
                EditScheduleToolStripMenuItem.Enabled = False
                UsePreviousAmountsToolStripMenuItem.Enabled = False
                RemoveFromRecurringListToolStripMenuItem.Enabled = False
                GenerateInvoiceToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds both checklists from the database, with every item checked, so the first display
    ''' includes all clients and categories.
    ''' </summary>
    Private Sub LoadLists()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)

        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
            Dim clItem As ListItem

            Dim ds As New DataSet
            Dim sCriteria As String = ""
            Dim sSql As String = ""


            clstClients.Items.Clear()
            clstCategories.Items.Clear()

            sSql = "EXEC LoadAssignedClients " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

            If DT.SelectFill(sSql, "Clients", ds, sCriteria) Then
                ' Inactive clients are left out of the list, so their invoices never reach the
                ' grid even when they are cached.
                For Each cr As DataRow In ds.Tables("Clients").Rows
                    If Not CBool(xNullFunctions.bNull(cr("Inactive"))) Then
                        clItem = New ListItem(xNullFunctions.sNull(cr("ClientName")), xNullFunctions.iNull(cr("ClientID")))
                        ' Keeps the full client row on the item for later use.
                        clItem.Tag = cr
                        clstClients.Items.Add(clItem, True)
                    End If
                Next
            End If

            sSql = "EXEC LoadRecurringInvoiceCategories"

            ' Reuses the same DataSet under a different table name, so the client table stays
            ' available.
            If DT.SelectFill(sSql, "Cat", ds, sCriteria) Then
                For Each cr As DataRow In ds.Tables("Cat").Rows
                    clItem = New ListItem(xNullFunctions.sNull(cr("Category")), xNullFunctions.iNull(cr("CategoryID")))
                    clstCategories.Items.Add(clItem, True)
                Next
            End If

            ' Added last and checked, so cached rows whose CategoryID reads as 0 still display.
            clItem = New ListItem("<none>", 0)
            clstCategories.Items.Add(clItem, True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the "Inv" table from the per-user stored procedure. The result of SelectFill is
    ''' ignored. If the fill added no "Inv" table, the name lookup yields Nothing, which
    ''' CreateRecurringCache handles.
    ''' </summary>
    Private Function LoadRecurringInvoicesFromStorage() As DataTable
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim sCriteria As String = ""
            Dim sSQL As String

            sSQL = "EXEC GetRecurringInvoicesByUser " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
            DT.SelectFill(sSQL, "Inv", ds, sCriteria)

            Return ds.Tables("Inv")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Function

    Private Sub FilterRecurringInvoices()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Sub

    ''' <summary>
    ''' The first call reads the database and builds the cache. Later calls only redraw from the
    ''' cache, so database changes made after that stay unseen until the cache is emptied.
    ''' </summary>
    Private Sub LoadRecurringInvoices()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)

        Dim oSt As Stopwatch = Stopwatch.StartNew
        Try
            If _memorizedInvoices.Count > 0 Then
                DisplayRecurringInvoices()
                Return
            End If

            ' NOTE: This is a long running function that reads from the DB. Do not call in on the UI thread.
            Dim data As DataTable = LoadRecurringInvoicesFromStorage()

            ' NOTE: This calls the UI function to set the Datagrid data values. That must be done in the UI thread
            CreateRecurringCache(data)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the cache from scratch so that rows from an earlier load can't mix with the new
    ''' ones, then redraws.
    ''' </summary>
    Private Sub CreateRecurringCache(dataTable As DataTable)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {dataTable}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Clear the contents of the collection
            ClearMemorizedInvoices()

            ' With no table, the cache is left empty and the grid is not redrawn.
            If (dataTable IsNot Nothing) Then
                For Each row As DataRow In dataTable.Rows

                    ' The three IDs become the cache keys.
                    Dim clientId As Integer = xNullFunctions.iNull(row("ClientID"))
                    Dim categoryId As Integer = xNullFunctions.iNull(row("CategoryID"))
                    Dim recurrenceId As Integer = xNullFunctions.iNull(row("RecurrenceID"))

                    ' Add the record to the cache
                    AddCacheData(clientId, categoryId, recurrenceId, row)
                Next

                DisplayRecurringInvoices()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Creates each missing dictionary level on demand before storing the row. A repeated triple is
    ''' ignored, so for two rows keyed (5, 2, 7) only the first is cached.
    ''' </summary>
    Private Sub AddCacheData(clientID As Integer, categoryID As Integer, recurrenceID As Integer, data As DataRow)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, categoryID, recurrenceID, data}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If Not _memorizedInvoices.ContainsKey(clientID) Then
                _memorizedInvoices.Add(clientID, New Dictionary(Of Integer, Dictionary(Of Integer, DataRow)))
            End If

            If Not _memorizedInvoices(clientID).ContainsKey(categoryID) Then
                _memorizedInvoices(clientID).Add(categoryID, New Dictionary(Of Integer, DataRow))
            End If

            If Not _memorizedInvoices(clientID)(categoryID).ContainsKey(recurrenceID) Then
                _memorizedInvoices(clientID)(categoryID).Add(recurrenceID, data)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Empties the innermost dictionaries first, then each client's dictionary, then the top level.
    ''' Only dictionaries other than the one being enumerated are cleared, so the For Each loops
    ''' stay valid.
    ''' </summary>
    Private Sub ClearMemorizedInvoices()

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)

        Dim oSt As Stopwatch
        oSt = Stopwatch.StartNew
        Try
            If _memorizedInvoices Is Nothing Then
                Return
            End If

            For Each outer As Integer In _memorizedInvoices.Keys
                For Each middle As Integer In _memorizedInvoices(outer).Keys
                    _memorizedInvoices(outer)(middle).Clear()
                Next

                _memorizedInvoices(outer).Clear()
            Next

            _memorizedInvoices.Clear()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            oSt.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oSt.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try

    End Sub

    Private Sub DisplayRecurringInvoices()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The legacy path owns its own display, so none of the cache logic below runs for it.
            If Not DT.UseNewAPProcess() Then
                LoadRecurringInvoicesOLD()
                Return
            End If

            ' Grid rows come from the cache entries whose client and category are both checked.
            ' Unchecked IDs and IDs absent from the cache are skipped.
            Dim clientIDList As List(Of Integer) = GetCheckedClients()
            Dim categoryIDList As List(Of Integer) = GetCheckedCategories()

            ' Clears existing rows so that a redraw after a filter change doesn't duplicate them.
            dgMain.ClearDG()

            ' Row order follows the checked-client order, then the checked-category order, then
            ' the order in which rows were cached.
            For Each clientId In clientIDList
                If _memorizedInvoices.ContainsKey(clientId) Then
                    Dim categoryDictionary As Dictionary(Of Integer, Dictionary(Of Integer, DataRow)) = _memorizedInvoices(clientId)

                    For Each categoryID In categoryIDList
                        If categoryDictionary.ContainsKey(categoryID) Then
                            Dim recurrenceDictionary As Dictionary(Of Integer, DataRow) = categoryDictionary(categoryID)

                            For Each data As DataRow In recurrenceDictionary.Values
                                Dim r As New ControlsLib.DJDataGridViewRow

                                ' Last-used filter: when its checkbox is off every row passes.
                                ' Otherwise a row passes only if its InvoiceDate is earlier than
                                ' the picker, so with the cutoff on the 1st, an invoice dated the
                                ' 3rd of that month is dropped.
                                If (Not chkLastUsedBefore.Checked) OrElse (data("InvoiceDate") Is Nothing) OrElse (CDate(xNullFunctions.dNull(data("InvoiceDate"))) < dpLastUsedBefore.Value) Then
                                    ' Schedule filter: when its checkbox is on, a row is dropped
                                    ' if StartDate is Nothing, if LastDate is on or before the
                                    ' parsed 01/01/00 date, or if InScheduleWindow is false. Or
                                    ' evaluates every operand, so LastDate is read even when
                                    ' StartDate is missing.
                                    If (Not chkSchedule.Checked) OrElse Not (((data("StartDate") Is Nothing) Or CDate(xNullFunctions.dNull(data("LastDate"))) <= Date.Parse("01/01/00")) Or xNullFunctions.bNull(data("InScheduleWindow")) = False) Then
                                        ' The source DataRow on the Tag lets later actions reach
                                        ' the full record behind a grid row.
                                        r.Tag = data

                                        ' The cell values follow the column order: the selected
                                        ' checkbox starts True, then client, payee type, payee,
                                        ' recurrence, category, total and last date.
                                        r.CreateCells(dgMain, New Object() {True,
                                                                                xNullFunctions.sNull(data("ClientName")),
                                                                                xNullFunctions.sNull(data("PayeeTypeName")),
                                                                                xNullFunctions.sNull(data("Payee")),
                                                                                xNullFunctions.sNull(data("RecurrenceName")),
                                                                                xNullFunctions.sNull(data("Category")),
                                                                                xNullFunctions.decNull(data("InvoiceTotal")),
                                                                                CDate(xNullFunctions.dNull(data("LastDate")))})
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            dgMain.SetProperties()

            ' A failure while tagging the checkbox column header is swallowed, so it can't abort a
            ' display that has otherwise finished.
            Try
                dgMain.SetColHeaderTag(0, True)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

End Class
