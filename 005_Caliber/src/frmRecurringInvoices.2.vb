' Lists recurring invoices in a grid, filtered by checked clients, checked categories, an optional
' last-used-before date and an optional schedule-window test. On Load, LoadLists fills both
' checklists with every entry checked, then LoadRecurringInvoices turns the checked items and
' options into one SQL filter fragment for a stored procedure and fills the grid with the returned
' rows. The constructor decides read-only mode from the user's roles, and Load then disables the
' generating and editing actions. Activated does one-time grid setup on the first activation only.
Option Explicit On

Imports System.Reflection
Imports APClasses
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports SharedObjects

Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Stays True until Load has filled both lists and the grid, then is cleared.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Lets the Activated handler run its grid setup once, since Activated fires every time the
    ''' form regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private bSelect As Boolean = False
    Private curCIdx As Integer = -1
    Private curCatIdx As Integer = -1
    Private bCheckChange As Boolean = False
    ''' <summary>
    ''' Set once in the constructor; Load reads it to disable the actions that change or generate
    ''' invoices.
    ''' </summary>
    Private bReadOnly As Boolean = False

    Public Sub New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        ' The form is editable if the user holds either role; `Or` evaluates both role checks
        ' before deciding.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Recurring Invoices", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Memorized Invoices", True) Then
            bReadOnly = False
        Else
            bReadOnly = True
        End If
    End Sub


    Private Sub frmRecurringInvoices_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            If bIsFirst Then
                dgMain.ClearSelection()
                dgMain.AutoResizeColumns()
                dgMain.Focus()
                bIsFirst = False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub frmRecurringInvoices_Load(sender As Object, e As EventArgs) Handles Me.Load
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            dgMain.Columns(0).HeaderText = "Selected"
            dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

            ' The lists must be filled first, because LoadRecurringInvoices reads their checked
            ' items; with empty lists both filters become "1 = 2" and the grid stays empty.
            LoadLists()

            LoadRecurringInvoices()

            ' Defaults the cutoff to the first day of the current month, so a mid-month day gives
            ' the 1st of that same month.
            dpLastUsedBefore.Value = New Date(Now.Year, Now.Month, 1)

            bIsLoading = False

            dgMain.DisableSortingForColumn(0)

            ' Read-only users keep the list view but lose the generate button and every
            ' context-menu action that edits, removes or generates.
            If bReadOnly Then
                btnGenerateInvoices.Enabled = False
                EditDescriptionToolStripMenuItem.Enabled = False
                EditScheduleToolStripMenuItem.Enabled = False
                UsePreviousAmountsToolStripMenuItem.Enabled = False
                RemoveFromRecurringListToolStripMenuItem.Enabled = False
                GenerateInvoiceToolStripMenuItem.Enabled = False
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub LoadLists()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            Dim DS As New DataSet
            Dim ST As String = ""
            Dim StQ As String = ""
            Dim li As ListItem
            Dim includeClient As Boolean

            clstClients.Items.Clear()
            clstCategories.Items.Clear()

            ' clients
            StQ = "EXEC LoadAllAssignedClients " & iNull(SharedObjects.Globals.gUsr.RefID, 1)

            ' RefID falls back to 1 when null, so the procedure always receives a number.
            If Globals.DT.SelectFill(StQ, "Clients", DS, ST) Then
                For Each dRow As DataRow In DS.Tables("Clients").Rows
                    includeClient = True
                    ' A client whose IsRentalClient equals module value 4 is left out unless the
                    ' management company allows corporate accounting.
                    If iNull(dRow("IsRentalClient"), 0) = CType(4, AlmeVo.Enums.CaliberMainModules) AndAlso Not Common_Objects.Globals.gMgmtCoAllowCorporateAccounting Then
                        includeClient = False
                    End If

                    If includeClient Then
                        li = New ListItem(sNull(dRow("ClientName")), iNull(dRow("ClientID")))
                        ' The source DataRow is kept on the item for later use.
                        li.Tag = dRow
                        ' Added checked, so the first load includes every listed client.
                        clstClients.Items.Add(li, True)
                    End If
                Next
            End If

            ' inv recurring invoice categories
            StQ = "EXEC LoadRecurringInvoiceCategories"
            If Globals.DT.SelectFill(StQ, "Cat", DS, ST) Then
                For Each dRow As DataRow In DS.Tables("Cat").Rows
                    li = New ListItem(sNull(dRow("Category")), iNull(dRow("CategoryID")))
                    clstCategories.Items.Add(li, True)
                Next
            End If
            li = New ListItem("<none>", 0)
            clstCategories.Items.Add(li, True)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub LoadRecurringInvoices()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()

        Try

            Dim StSel As String = ""
            Dim stCat As String = ""
            Dim stSch As String = ""
            Dim DS As New DataSet
            Dim StQ2 As String = ""
            Dim ST As String = ""
            Dim li As ListItem

            dgMain.ClearDG()

            ' Builds an OR chain over checked clients; checking clients 5 and 9 yields " AND
            ' (i.ClientID = 5 OR i.ClientID = 9)".
            For i As Integer = 0 To clstClients.Items.Count - 1
                If clstClients.GetItemChecked(i) Then
                    li = clstClients.Items(i)
                    If StSel = "" Then
                        StSel = " AND (i.ClientID = " & iNull(li.Value, 1)
                    Else
                        StSel &= " OR i.ClientID = " & iNull(li.Value, 1)
                    End If
                End If
            Next
            If StSel <> "" Then
                StSel &= ")"
            Else
                ' With no client checked, the always-false condition makes the query return no
                ' rows instead of every client.
                StSel = " AND 1 = 2"
            End If

            For i As Integer = 0 To clstCategories.Items.Count - 1
                If clstCategories.GetItemChecked(i) Then
                    li = clstCategories.Items(i)
                    If stCat = "" Then
                        stCat = " AND (i.RecInvCategoryID = " & iNull(li.Value, 1)
                    Else
                        stCat &= " OR i.RecInvCategoryID = " & iNull(li.Value, 1)
                    End If
                    If li.Value = 0 Then
                        stCat &= " OR i.RecInvCategoryID IS NULL"
                    End If
                End If
            Next

            If stCat <> "" Then
                stCat &= ")"
            Else
                stCat = " AND 1 = 2"
            End If

            Dim stDate As String = ""
            If chkLastUsedBefore.Checked Then
                ' Keeps only invoices whose InvoiceDate is earlier than the picker's date.
                stDate = " AND i.InvoiceDate < " & dNull(dpLastUsedBefore.Value, 1)
            End If

            If chkSchedule.Checked Then
                ' An invoice with no schedule start, or one on or before 1/1/2000, always passes.
                ' Any other invoice passes only when the database function reports today inside
                ' its schedule window.
                stSch = " AND (ISNULL(i.SchStartDate, '1/1/2000') <= '1/1/2000' OR (SELECT dbo.IsTodayInScheduleWindow(i.SchFrequency, i.SchStartDate, i.SchEndType, i.SchEndDate, i.InvoiceDate)) = 1)"
            End If


            ' The fragments are joined in the order client, category, date, schedule and passed to
            ' the procedure as a single argument.
            StQ2 = "EXEC LoadAllRecurringInvoices " & sNull(StSel & stCat & stDate & stSch, 1)
            If Globals.DT.SelectFill(StQ2, "Inv", DS, ST) Then
                For Each dRow As DataRow In DS.Tables("Inv").Rows
                    Dim row As New DJDataGridViewRow
                    ' Each grid row carries an Invoice built from its data row, so later actions
                    ' work on the object and not on the cell text.
                    Dim inv As New Invoice(dRow, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    row.Tag = inv
                    ' The leading True fills the "Selected" column, so every loaded row starts
                    ' selected; the remaining values follow the grid's column order.
                    row.CreateCells(dgMain, True, sNull(dRow("ClientName")), sNull(dRow("PayeeTypeName")), sNull(dRow("Payee")), sNull(dRow("RecurringDescription")), sNull(dRow("Category")), decNull(dRow("InvoiceTotal")), CDate(dNull(dRow("InvoiceDate"))))
                Next
            End If
            dgMain.SetProperties()

            Try
                ' A failure while tagging the header of column 0 is swallowed so that it cannot
                ' abort an otherwise completed load.
                dgMain.SetColHeaderTag(0, True)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw

        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

End Class
