' Shows the transaction history of one general-ledger account in a grid, with a running balance on
' each row and, for income/expense accounts, a second balance that restarts at each fiscal-year
' start. A caller constructs the form and then calls LoadForm with the account, the client and an
' editable flag. LoadForm loads permissions and, when an account is given, calls LoadTransactions,
' which runs a stored procedure, builds one grid row per returned record and sizes the money
' columns to fit. On the first activation the form selects the last row and clears the details
' grid. The shared fields work as follows: curTransID picks the row to select after a load and is
' then reset, and bLoading is set by each constructor and cleared only at the end of a completed
' load. Each event handler and loading method uses the same timing-log wrapper, which logs entry,
' logs and rethrows faults, and logs elapsed milliseconds in Finally.
Imports System.Data.SqlTypes
Imports DevExpress.LookAndFeel
Imports AlmeVo
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports EO.Pdf
Imports ControlsLib
Imports Common_Objects
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Export
Imports APApplicationLayer

Partial Public Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"
    ''' <summary>
    ''' Starts True; LoadForm sets it to the inverse of the editable flag the caller passes.
    ''' </summary>
    Private mIsReadOnly As Boolean = True
    ''' <summary>
    ''' Makes the Activated handler run its row selection once; that handler clears it after the
    ''' first activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' TransactionID of the row LoadTransactions should select; 0 means the last row loaded.
    ''' LoadTransactions sets it back to 0 after every load.
    ''' </summary>
    Private curTransID As Integer = 0
    Private mTokenID As Integer = 0
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' True from construction until LoadTransactions reaches its end; if that method throws first,
    ''' it stays True.
    ''' </summary>
    Private bLoading As Boolean = False
    Private bNoItemFound As Boolean = False
    Private bDemoMode As Boolean = False
#End Region

    ''' <summary>
    ''' Builds the form without an invoice entry: aligns the check, money and source headers, lets
    ''' both description columns wrap, loads settings and starts with the details button pressed.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        bLoading = True
        dgMainGL.Columns(colCheck.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMainGL.Columns(colMainAmount.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colMainBalance.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colFYBalance.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colSource.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' With AutoSizeMode None and WrapMode True, long descriptions keep the column width and
        ' wrap onto more lines instead of widening the column.
        dgMainGL.Columns(colDesc.Index).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgMainGL.Columns(colDesc.Index).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgMainGL.Columns(colLongDesc.Index).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgMainGL.Columns(colLongDesc.Index).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgMainGL.AlternatingRowsDefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' Settings are loaded here during construction, before LoadForm can start a load.
        LoadSettings()

        bbiDetails.Down = True

    End Sub
    ''' <summary>
    ''' Same setup as the parameterless constructor, but also keeps the given invoice entry in
    ''' _invoiceEntry.
    ''' </summary>
    Public Sub New(ByVal oInvoiceEntry As APInvoiceEntry)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        bLoading = True
        _invoiceEntry = oInvoiceEntry
        dgMainGL.Columns(colCheck.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMainGL.Columns(colMainAmount.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colMainBalance.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colFYBalance.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMainGL.Columns(colSource.Index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMainGL.Columns(colDesc.Index).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgMainGL.Columns(colDesc.Index).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgMainGL.Columns(colLongDesc.Index).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        dgMainGL.Columns(colLongDesc.Index).DefaultCellStyle.WrapMode = DataGridViewTriState.True
        dgMainGL.AlternatingRowsDefaultCellStyle.WrapMode = DataGridViewTriState.True

        LoadSettings()

        bbiDetails.Down = True

    End Sub
#Region "Properties"
    ''' <summary>
    ''' Returns the account last passed to LoadForm; Nothing before LoadForm runs or when it was
    ''' given Nothing.
    ''' </summary>
    Public ReadOnly Property Account As Account
        Get
            Return mCurAccount
        End Get
    End Property

#End Region
#Region "Form Load"
    ''' <summary>
    ''' Does its work only on the first activation: selects and scrolls to the last row, or clears
    ''' the selection when the grid is empty, then empties the details grid.
    ''' </summary>
    Private Sub frmGLAccountView_Activated(sender As Object, e As EventArgs)
        ' The MethodInfo is found by name, non-public instance flags and the (Object, EventArgs)
        ' signature, so the timing logger records this exact handler.
        LoggingService.MethodTimeLogger.Enter(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Activated), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.GL Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            If bIsFirst Then
                ' Select the last row
                If dgMainGL.AllRows.Count > 0 Then
                    dgMainGL.SelectAndScrollRow(dgMainGL.AllRows(dgMainGL.AllRows.Count - 1))
                Else
                    dgMainGL.ClearSelection()
                End If
                dgDetails.ClearDG()
                bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Activated), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            ' Throw without an argument rethrows with the original stack trace after the fault has
            ' been logged.
            Throw
        Finally
            ' Finally logs the elapsed time whether the body succeeds or throws.
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Activated), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Only records entry and elapsed time; its Try block does no work.
    ''' </summary>
    Private Sub frmGLAccountView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Load), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.GL Viewer", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Load), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmGLViewer).GetMethod(NameOf(frmGLAccountView_Load), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), watch.ElapsedMilliseconds, "GL.GL Viewer")
        End Try

    End Sub
#End Region
#Region "Form Public Function"

    ''' <summary>
    ''' Stores placement, the account, the client and the read-only state, loads permissions, fills
    ''' the grid when an account is given, and sets whether the fiscal-year balance column is shown.
    ''' </summary>
    Sub LoadForm(ByRef curAcct As Account, ByRef curClnt As Client, ByVal bEditable As Boolean, ByVal lloc As Point, ByVal ssz As Size)
        ' MakeByRefType is required because curAcct and curClnt are ByRef; with plain types
        ' GetMethod would not match this signature.
        LoggingService.MethodTimeLogger.Enter(GetType(frmGLViewer).GetMethod("LoadForm", New Type() {GetType(Account).MakeByRefType(), GetType(Client).MakeByRefType(), GetType(Boolean), GetType(Point), GetType(Size)}), "GL.GL Viewer", New Object() {curAcct, curClnt, bEditable, lloc, ssz}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            mLoc = lloc
            mSz = ssz

            mCurAccount = curAcct
            mCurClient = curClnt
            mIsReadOnly = Not bEditable

            LoadPermissions()
            ' Layout is suspended while LoadTransactions adds rows one by one, so the grid does
            ' not lay itself out again after each insert.
            dgMainGL.SuspendLayout()
            If mCurAccount IsNot Nothing Then
                LoadTransactions()
            End If
            dgMainGL.ResumeLayout()
            ' Sorting by a column would pull the running balances out of the row order in which
            ' they were computed.
            dgMainGL.DisableSorting()
            ' DoEvents lets pending paint and layout messages run before the column visibility
            ' changes.
            Application.DoEvents()

            ' Repeats the rule LoadTransactions applies, so the FY column is also hidden when no
            ' account was given and LoadTransactions did not run.
            If curAcct IsNot Nothing AndAlso curAcct.IsIncomeExpense() = True Then
                dgMainGL.SetColumnVisible(colFYBalance.Index, True)
            Else
                dgMainGL.SetColumnVisible(colFYBalance.Index, False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmGLViewer).GetMethod("LoadForm", New Type() {GetType(Account).MakeByRefType(), GetType(Client).MakeByRefType(), GetType(Boolean), GetType(Point), GetType(Size)}), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmGLViewer).GetMethod("LoadForm", New Type() {GetType(Account).MakeByRefType(), GetType(Client).MakeByRefType(), GetType(Boolean), GetType(Point), GetType(Size)}), watch.ElapsedMilliseconds, "GL.GL Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Queries the account's GL rows, computes a running balance and, for income/expense accounts,
    ''' a fiscal-year balance per row, adds the rows to dgMainGL, sizes the money columns, shows or
    ''' hides the cost-center and FY columns, and selects a row.
    ''' </summary>
    Private Sub LoadTransactions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmGLViewer).GetMethod(NameOf(LoadTransactions), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, System.Type.EmptyTypes, Nothing), "GL.GL Viewer", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        'Select All GL Transactions Where
        Try

            ' Lazy loading is on only when the GridView.UseLazyLoad setting equals "true",
            ' compared case-insensitively; any other value turns it off.
            Dim bLazyLoading As Boolean = (String.Compare(xNullFunctions.sNull(CommonFunctions.GetSetting("GridView.UseLazyLoad")), "true", True) = 0)
            dgMainGL.UseLazyLoad = bLazyLoading
            Dim ds As New DataSet
            Dim Err As String = ""
            Dim TotalAmount As Decimal = 0
            Dim curRow As DataGridViewRow = Nothing

            Dim dgrwidth As Integer = 0
            Dim balwidth As Integer = 0
            Dim fybalwidth As Integer = 0

            Dim bFoundTrans As Boolean = False
            Dim grphx As Graphics = dgMainGL.CreateGraphics
            Dim SQL As String = ""

            ' Without settings the whole history is loaded; with settings a start date is derived
            ' and the start-date procedure is used instead.
            If (mSettings Is Nothing) Then
                SQL = "EXEC LoadGLTransactionsForGLID " & xNullFunctions.iNull(mCurAccount.AccountID, 1, True)
            Else
                Dim dtStart As DateTime
                Select Case mSettings.GLHI
                    Case Enums.GLHistoryOptions.All
                        dtStart = #1/1/1899#
                    Case Enums.GLHistoryOptions.YTD
                        dtStart = New DateTime(Date.Today.Year, 1, 1)
                    Case Enums.GLHistoryOptions.NumberOfMonth
                        ' Goes back Months months from today, then moves to the 1st of that month:
                        ' with Months = 3 and today the 20th of month M, the start is the 1st of
                        ' month M-3. Any option not listed here leaves dtStart at DateTime's
                        ' default value.
                        dtStart = Date.Today.AddMonths(-1 * mSettings.Months)
                        dtStart = New DateTime(dtStart.Year, dtStart.Month, 1)
                End Select


                SQL = "EXEC [LoadGLTransactionsForAccountByStartDate] " & xNullFunctions.iNull(mCurAccount.AccountID, 1, True) & "," & xNullFunctions.dNull(dtStart, 1, True)

            End If



            ' Fills a table named GL in ds; the rest of the method reads only that table.
            Globals.DT.SelectFill(SQL, "GL", ds, Err)

            Dim bIncomeExpense As Boolean = mCurAccount.IsIncomeExpense()
            dgMainGL.ClearDG()

            ' The client must be fully loaded before FYStartMonth is read.
            If Not mCurClient.FullyLoaded Then mCurClient.LoadFull()
            ' Starting the boundary in 1900 means the first row of an income/expense account
            ' resets yearBal and computes the real boundary.
            Dim dtFYStart As New Date(1900, mCurClient.FYStartMonth, 1)
            Dim yearBal As Decimal = 0

            '...load beginning balance, based on last transaction
            If ds.Tables("GL").Rows.Count > 0 AndAlso mSettings IsNot Nothing AndAlso mSettings.GLHI <> Enums.GLHistoryOptions.All Then
                For Each drrow As DataRow In ds.Tables("GL").Rows
                    If xNullFunctions.bNull(drrow("DebitPositive")) Then 'CrD
                        TotalAmount += xNullFunctions.decNull(drrow("DebitBalForward"))
                        TotalAmount -= xNullFunctions.decNull(drrow("CreditBalForward"))
                    Else
                        TotalAmount -= xNullFunctions.decNull(drrow("DebitBalForward"))
                        TotalAmount += xNullFunctions.decNull(drrow("CreditBalForward"))
                    End If
                    Exit For
                Next
            End If
            ' Both balances accumulate in the order the procedure returns the rows.
            For Each drrow As DataRow In ds.Tables("GL").Rows
                ' When a row reaches the current boundary, yearBal restarts and the boundary moves
                ' to the next fiscal-year start after the posting date. With FYStartMonth 7, a
                ' posting in August of year Y first gives July 1 of Y, which is not later than the
                ' posting, so the boundary becomes July 1 of Y+1.
                If (xNullFunctions.dNull(drrow("PostingDate")) >= dtFYStart) And bIncomeExpense Then
                    yearBal = 0
                    dtFYStart = New DateTime(CDate(xNullFunctions.dNull(drrow("PostingDate"))).Year, mCurClient.FYStartMonth, 1)
                    If (xNullFunctions.dNull(drrow("PostingDate")) >= dtFYStart) And bIncomeExpense Then
                        dtFYStart = dtFYStart.AddYears(1)
                    End If
                End If
                Dim drGdgr As New ControlsLib.DJDataGridViewRow
                ' And binds tighter than Or here. The amount is added when the entry falls on the
                ' account's normal side and subtracted otherwise: on a credit-positive account a
                ' credit of 100 adds 100 and a debit of 40 subtracts 40.
                If xNullFunctions.bNull(drrow("DebitPositive")) And xNullFunctions.bNull(drrow("Debit")) Or (Not xNullFunctions.bNull(drrow("DebitPositive")) And Not xNullFunctions.bNull(drrow("Debit"))) Then
                    TotalAmount += xNullFunctions.decNull(drrow("Amount"))
                    If bIncomeExpense = True Then
                        yearBal += xNullFunctions.decNull(drrow("Amount"))
                    End If
                Else
                    TotalAmount -= xNullFunctions.decNull(drrow("Amount"))
                    If bIncomeExpense = True Then
                        yearBal -= xNullFunctions.decNull(drrow("Amount"))
                    End If
                End If

                ' The source DataRow is kept in Tag, so code that handles the grid row can reach
                ' the original record.
                drGdgr.Tag = drrow

                drGdgr.CreateCells(dgMainGL, LoadDGR(drrow, TotalAmount, yearBal))
                ' Each money column tracks the widest formatted value seen so far; 4 pixels of
                ' padding are added after the loop.
                dgrwidth = Math.Max(dgrwidth, CInt(grphx.MeasureString(Functions.FormatCurrency(drrow("Amount")), dgMainGL.Font).Width))
                balwidth = Math.Max(balwidth, CInt(grphx.MeasureString(Functions.FormatCurrency(TotalAmount), dgMainGL.Font).Width))

                If bIncomeExpense Then
                    fybalwidth = Math.Max(fybalwidth, CInt(grphx.MeasureString(Functions.FormatCurrency(yearBal), dgMainGL.Font).Width))
                End If

                ' Any row with a non-empty cost-center name makes the cost-center columns visible
                ' in both grids.
                If xNullFunctions.sNull(drrow("CostCenterName")) <> "" And bFoundTrans = False Then
                    bFoundTrans = True
                End If


                ' A positive target selects the row whose TransactionID matches it.
                If xNullFunctions.iNull(drrow("TransactionID")) = curTransID And curTransID > 0 Then
                    curRow = drGdgr
                End If

                ' With no target, every row overwrites curRow, so it ends on the last row loaded.
                If curTransID = 0 Then
                    curRow = drGdgr
                End If

            Next


            ' The Graphics from CreateGraphics is only used for measuring and is released once the
            ' loop ends.
            grphx.Dispose()
            dgMainGL.SetProperties()
            If dgMainGL.UseLazyLoad = True Then
                dgMainGL.UpdateLazyLoadGrid() 'when the grid is lazy loaded we need to be sure and update the datasource
            End If

            colMainAmount.Width = dgrwidth + 4
            colMainBalance.Width = balwidth + 4
            colFYBalance.Width = fybalwidth + 4

            If Not bFoundTrans Then
                dgDetails.SetColumnVisible(colCostCenter.Index, False)
                dgMainGL.SetColumnVisible(colMainCC.Index, False)
            Else
                dgDetails.SetColumnVisible(colCostCenter.Index, True)
                dgMainGL.SetColumnVisible(colMainCC.Index, True)
            End If

            If mCurAccount.IsIncomeExpense() = True Then
                dgMainGL.SetColumnVisible(colFYBalance.Index, True)
            Else
                dgMainGL.SetColumnVisible(colFYBalance.Index, False)
            End If

            ' After this reset, the next load selects the last row unless curTransID is set again
            ' first.
            curTransID = 0

            ' curRow stays Nothing when no row came back or the target ID was not found; the
            ' current selection is then left unchanged.
            If Not curRow Is Nothing Then
                dgMainGL.SelectAndScrollRow(curRow)
            End If
            bLoading = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmGLViewer).GetMethod(NameOf(LoadTransactions), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, System.Type.EmptyTypes, Nothing), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmGLViewer).GetMethod(NameOf(LoadTransactions), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, System.Type.EmptyTypes, Nothing), watch.ElapsedMilliseconds, "GL.GL Viewer")
        End Try


    End Sub
#End Region

End Class
