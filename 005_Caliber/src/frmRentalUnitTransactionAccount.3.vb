' Builds the transaction-account ledger form: it creates the form, applies role permissions, loads
' a unit account's transaction accounts into a side grid and loads the selected account's AR
' transactions into the main grid. Callers construct the form, either bare or with source rows for
' the side grid, and then call one of the LoadForm overloads or LoadFormFromSearchResults to set
' the current unit account, transaction account or transaction. Transactions load through a
' background worker while a modal status dialog blocks the UI thread, so every caller of that load
' resumes only after the dialog closes. State such as the current account, read-only flags and the
' loading and reloading flags is held in fields shared by all these methods. Each method wraps its
' work in the same timing logger: enter, start a stopwatch, log any fault and rethrow, then log
' the elapsed milliseconds in Finally.
Imports System.ComponentModel
Imports System.Reflection
Imports BelteLin.frmBelteLin
Imports Caliber.Alerts.Alerts
Imports Caliber.APClasses.APCheckStub
Imports Caliber.APClasses.APVouchers
Imports Caliber.ARClasses.ARTransactions
Imports Common_Objects
Imports Caliber.Common_Objects.ARTransaction
Imports Caliber.Common_Objects.TransactionAccount
Imports Caliber.Deposits.Deposits
Imports Caliber.Integrations.IntegrationFunctions
Imports Caliber.MCBClasses.MCB
Imports Caliber.Notes.UserNotes
Imports Caliber.QUAVENO.QUAVENO
Imports Caliber.Receipts.Receipts
Imports Caliber.Reports.Reports
Imports Caliber.SharedObjects.Globals
Imports Caliber.ToolTips.ToolTips
Imports Caliber.Validation.Validation
Imports ControlsLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraSpellChecker.NotifyByLine
Imports DevExpress.XtraTreeList
Imports Newtonsoft.Json
Imports System.Drawing.Printing
Partial Public Class frmRentalUnitTransactionAccount

    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts True, so the ledger is read-only until a LoadForm overload sets it from its bEditable
    ''' argument.
    ''' </summary>
    Dim bIsReadOnly As Boolean = True
    Dim bIsLoading As Boolean = False
    ''' <summary>
    ''' True when the form is opened for a transaction account, and False when LoadForm is given a
    ''' single ARTransaction.
    ''' </summary>
    Dim bIsNormal As Boolean = True
    Dim TAcctName As String = ""
    Private mTAcctNumber As String = ""

    Private mClientName As String = ""
    Dim bReadOnly As Boolean = False

    Private mMaxDelinquencyStageName As String = ""

    Private mUnitTransactionAccountCollection As TransactionAccountCollection

    Private mArPrintOut As ArrayList = New ArrayList
    Private bIsReloading As Boolean = False
    Private mNotesLoc As New Point()
    Private bDemoMode As Boolean = False
    Dim bSkipLoad As Boolean = False


    ''' <summary>
    ''' Set True in every constructor before InitializeComponent runs.
    ''' </summary>
    Private mbFormLoading As Boolean = False

    Dim bLoadReturnedItemWizard As Boolean = False
    Dim bOpenThisTransaction As Boolean = False
    Dim bSelectTransaction As Boolean = False
    Dim iTransactionID As Integer = 0

    ''' <summary>
    ''' -1 means no row is waiting to be selected.
    ''' </summary>
    Private mRowToSelect As Integer = -1
    ''' <summary>
    ''' Blue pen, 2 pixels wide, kept for the form's lifetime rather than created on each use.
    ''' </summary>
    Private mIndicatorLineColor As Pen = New Pen(Color.Blue, 2)

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Parameterless constructor: it hides the transaction-account side grid, so the form shows a
    ''' single account's ledger.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        mbFormLoading = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call

        LoadSettings()
        dgTAccts.Visible = False 'hide this tran acct grid on right by default.
        LoadPermissions()

    End Sub

    ''' <summary>
    ''' Copies each row from the WinForms row collection into mDGVRows, then builds the side grid
    ''' from them; skipLoad is stored in bSkipLoad.
    ''' </summary>
    Public Sub New(ByRef rows As DataGridViewRowCollection, Optional ByVal skipLoad As Boolean = False)
        MyBase.New()
        mbFormLoading = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call
        bSkipLoad = skipLoad
        LoadSettings()
        ' The side grid is shown because these constructors receive the list of transaction
        ' accounts to choose from.
        dgTAccts.Visible = True
        mDGVRows = New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In rows
            mDGVRows.Add(row)
        Next
        LoadTransactionAccountsBox()
        LoadPermissions()
    End Sub

    ''' <summary>
    ''' Same as the collection overload, but the caller's list is kept as mDGVRows directly rather
    ''' than copied, so the form and the caller share one list.
    ''' </summary>
    Public Sub New(ByRef rows As List(Of DataGridViewRow), Optional ByVal skipLoad As Boolean = False)
        MyBase.New()
        mbFormLoading = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        'Add any initialization after the InitializeComponent() call
        bSkipLoad = skipLoad
        LoadSettings()
        dgTAccts.Visible = True
        mDGVRows = rows
        LoadTransactionAccountsBox()
        LoadPermissions()
    End Sub


    ''' <summary>
    ''' Sets bReadOnly and hides or disables controls from the current user's roles; it only turns
    ''' controls off and never turns them back on.
    ''' </summary>
    Private Sub LoadPermissions()
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            '--Permissions--
            If gUsr.CheckRoleProperty("Manage AR Transactions", True) = False Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            'Apply Permissions into form controls
            If bReadOnly = True Then
                tsbNew.Enabled = Not bReadOnly
                tsbRefund.Enabled = Not bReadOnly
                AddNewEntryToolStripMenuItem.Visible = False
                EditEntryToolStripMenuItem.Visible = False
                ReverseEntryToolStripMenuItem.Visible = False
                mniTransferTransaction.Visible = False
                RefundToolStripMenuItem.Visible = False
                sep2.Visible = False
                ' A read-only user may still file requests; the request menu items and their
                ' separator are hidden only when "Allow AR Entry Requests" is also missing.
                If gUsr.CheckRoleProperty("Allow AR Entry Requests", True) = False Then
                    RequestCorrectionToolStripMenuItem.Visible = False
                    RequestNewEntryToolStripMenuItem.Visible = False
                    RequestRefundToolStripMenuItem.Visible = False
                    RequestReversalToolStripMenuItem.Visible = False
                    sep1.Visible = False
                End If
            ElseIf Not gUsr.CheckRoleProperty("Administrator") Then
                RequestCorrectionToolStripMenuItem.Visible = False
                RequestNewEntryToolStripMenuItem.Visible = False
                RequestRefundToolStripMenuItem.Visible = False
                RequestReversalToolStripMenuItem.Visible = False
                sep2.Visible = False
            End If

            ' The deposits button follows the global deposit-slip setting whatever the user's
            ' role.
            If gDepositSettings.UseDepositSlips Then
                tsbDeposits.Visibility = BarItemVisibility.Always
            Else
                tsbDeposits.Visibility = BarItemVisibility.Never
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ledger from a search result: it selects the side-grid row whose tag has TAcctID
    ''' and loads that account, then stores arTransID for later selection. If no row matches, no
    ''' account is loaded.
    ''' </summary>
    Public Sub LoadFormFromSearchResults(ByVal cUnitAccount As UnitAccount, ByVal TAcctID As Integer, ByVal arTransID As Integer, ByVal bEditable As Boolean)
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, TAcctID, arTransID, bEditable}, False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            gvmain.RowHeight = 22
            gvmain.OptionsFind.AllowFindPanel = False
            gvmain.OptionsFilter.AllowFilterEditor = False
            gvmain.OptionsCustomization.AllowGroup = False
            gvmain.OptionsCustomization.AllowSort = False
            gvmain.OptionsCustomization.AllowFilter = False
            gvmain.OptionsCustomization.AllowColumnMoving = False
            gvmain.OptionsCustomization.AllowRowSizing = False
            gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

            ' The grid is forced to initialize and the form hidden while bIsLoading is True, so
            ' loading happens before the user sees anything.
            dgMain.ForceInitialize()
            bIsLoading = True
            Me.Hide()
            mCurUnitAccount = cUnitAccount
            mPriContact = mCurUnitAccount.PrimaryContact
            ' Assigns the result of the comparison, so bEditable False gives a read-only form and
            ' True gives an editable one.
            bIsReadOnly = bEditable = False

            bIsNormal = True 'Means this is TR in Arproc not Ardet
            For Each Row As DataGridViewRow In dgTAccts.AllRows 'search the tacct list
                ' Each row tag must be a TransactionAccount, because CType throws on any other tag
                ' type.
                If CType(Row.Tag, TransactionAccount).TAcctID = TAcctID Then
                    dgTAccts.ClearSelection()
                    dgTAccts.SelectRow(Row)
                    mCurUnitTransactionAccount = Row.Tag
                    LoadThisTransactionAccount()
                    Exit For
                End If
            Next

            ' The transaction is not selected here; its ID is only stored in iTransactionID with
            ' bSelectTransaction raised.
            bSelectTransaction = True
            iTransactionID = arTransID

            mClientName = GetClientNameFromID(mCurUnitAccount.ClientID)
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Selects the grid row of the transaction with arTransID, using its index in ARTCollection as
    ''' the grid row handle, so the two must stay in the same order.
    ''' </summary>
    Public Sub SelectTransaction(ByVal arTransID As Integer)
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", New Object() {arTransID}, False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            For Each t As ARTransaction In ARTCollection
                If t.ID = arTransID Then
                    gvmain.ClearSelection()
                    Try
                        ' When RowVisibility is true for that index, the show-reversals button is
                        ' clicked and DoEvents lets the grid refresh before the row is selected.
                        If RowVisibility(ARTCollection.IndexOf(t)) Then
                            tsbShowReversals.PerformClick()
                            Application.DoEvents()
                        End If
                        gvmain.SelectRow(ARTCollection.IndexOf(t))
                    Catch ex As Exception
                    End Try
                    ' Stops at the first match; duplicate IDs beyond the first are never reached.
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Loads a known transaction account: it relabels every side-grid row and selects the row whose
    ''' TAcctID matches the given account.
    ''' </summary>
    Public Sub LoadForm(ByRef cUnitAccount As UnitAccount, ByRef cTransactionAccount As TransactionAccount, ByVal bEditable As Boolean)
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, cTransactionAccount, bEditable}, True)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            gvmain.RowHeight = 22
            gvmain.OptionsFind.AllowFindPanel = False
            gvmain.OptionsFilter.AllowFilterEditor = False
            gvmain.OptionsCustomization.AllowGroup = False
            gvmain.OptionsCustomization.AllowSort = False
            gvmain.OptionsCustomization.AllowFilter = False
            gvmain.OptionsCustomization.AllowColumnMoving = False
            gvmain.OptionsCustomization.AllowRowSizing = False
            gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False
            mCurUnitAccount = cUnitAccount
            mCurUnitTransactionAccount = cTransactionAccount
            ' The primary contact is read here because the AR sums need it.
            mPriContact = mCurUnitAccount.PrimaryContact 'need it to init the AR sums
            bIsReadOnly = bEditable = False
            bIsNormal = True 'Means this is TR in Arproc not Ardet
            For Each row As DataGridViewRow In dgTAccts.AllRows
                ' Column 0 becomes the account number with TAcctID appended as text, so account
                ' "1001" with TAcctID 2 shows "10012".
                dgTAccts.SetCellValue(row, 0, mCurUnitAccount.AccountNumber & CType(row.Tag, TransactionAccount).TAcctID)
                If CType(row.Tag, TransactionAccount).TAcctID = mCurUnitTransactionAccount.TAcctID Then
                    dgTAccts.SelectRow(row)
                End If
            Next

            mClientName = GetClientNameFromID(mCurUnitAccount.ClientID)
            ' bIsLoading is cleared here even though this overload never sets it True.
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the ledger focused on one AR transaction: it shows the form, loads the transactions,
    ''' selects that transaction and opens it as if its row were double-clicked.
    ''' </summary>
    Public Sub LoadForm(ByRef cUnitAccount As UnitAccount, ByRef art As ARTransaction, ByVal bEditable As Boolean)
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, art, bEditable}, True)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            gvmain.RowHeight = 22
            gvmain.OptionsFind.AllowFindPanel = False
            gvmain.OptionsFilter.AllowFilterEditor = False
            gvmain.OptionsCustomization.AllowGroup = False
            gvmain.OptionsCustomization.AllowSort = False
            gvmain.OptionsCustomization.AllowFilter = False
            gvmain.OptionsCustomization.AllowColumnMoving = False
            gvmain.OptionsCustomization.AllowRowSizing = False
            gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

            mCurUnitAccount = cUnitAccount
            mCurTransaction = art

            mPriContact = mCurUnitAccount.PrimaryContact 'need it to init the AR sums
            bIsReadOnly = bEditable = False

            ' False marks this as the single-transaction entry path rather than the
            ' transaction-account path.
            bIsNormal = False
            Dim intRow As Integer = -1


            ' The form must be visible before the threaded load, because that load shows a modal
            ' status dialog and returns only when loading has finished.
            Me.Show()
            LoadTransactionAccount_THREADED()

            For Each t As ARTransaction In ARTCollection
                If t.ID = mCurTransaction.ID Then
                    ' A reversed transaction, or one with a ReversalID above 0, is found only
                    ' while reversals are shown, so the toggle is turned on first when it is up.
                    If (t.Reversed Or t.ReversalID > 0) Then
                        If tsbShowReversals.Down = False Then
                            tsbShowReversals_Click(Me, EventArgs.Empty)
                            Application.DoEvents()
                        End If
                    End If
                    ' intRow stays -1 when the transaction is not in ARTCollection, and then no
                    ' row is selected.
                    intRow = ARTCollection.IndexOf(t)
                    gvmain.SelectRow(intRow)
                    Exit For

                End If
            Next
            mClientName = GetClientNameFromID(mCurUnitAccount.ClientID)
            ' Calls the double-click handler directly with placeholder arguments, so the handler
            ' must not depend on its sender or event args.
            dgMain_CellDoubleClick(New Object, New EventArgs)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the side grid from mDGVRows, making one row per source row with cells for the
    ''' two-digit account ID, the name and the balance.
    ''' </summary>
    Private Sub LoadTransactionAccountsBox()
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            dgTAccts.ClearDG()
            For Each row As DataGridViewRow In mDGVRows
                Dim r As New DJDataGridViewRow()
                Dim t As TransactionAccount = Nothing
                Dim bal As Decimal = 0
                ' An Object() tag holds the TransactionAccount at index 0 and, at index 1, a value
                ' read late-bound by the "Balance" key for the balance.
                If TypeOf row.Tag Is Object() Then
                    Dim array As Object() = row.Tag
                    t = DirectCast(DirectCast(row.Tag, Object())(0), TransactionAccount)
                    bal = decNull(DirectCast(row.Tag, Object())(1)("Balance"))
                    r.Tag = t
                ElseIf TypeOf row.Tag Is TransactionAccount Then
                    r.Tag = row.Tag
                    t = DirectCast(row.Tag, TransactionAccount)
                End If
                ' If the tag is neither form, t is still Nothing here, and reading TAcctID throws,
                ' which is logged and rethrown.
                r.CreateCells(dgTAccts, Ensure2Digits(t.TAcctID), t.TAcctName, bal)
            Next
            dgTAccts.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' Clears the grid's data source and repaints before reloading, so rows from the old data are
    ''' not shown during the load.
    ''' </summary>
    Private Sub ReloadThisTransactionAccount()
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            dgMain.DataSource = Nothing
            ' bIsReloading is True only while the blocking load below runs; if the load throws,
            ' the flag is not reset.
            bIsReloading = True
            dgMain.Refresh()
            LoadTransactionAccount_THREADED()
            bIsReloading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub
    ''' <summary>
    ''' Starts a new BackgroundWorker on each call and then shows the status dialog modally, so this
    ''' method returns only after the dialog is closed.
    ''' </summary>
    Private Sub LoadTransactionAccount_THREADED()

        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            bwLoadTransactions = New BackgroundWorker()
            bwLoadTransactions.RunWorkerAsync()
            fStatus = New frmStatus("Loading Transactions.", True, False, False)
            ' ShowDialog blocks the UI thread here, so the layout resume and grid update below run
            ' only after loading ends.
            fStatus.ShowDialog()
            dgMain.ResumeLayout()
            dgMain.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub


    ''' <summary>
    ''' Resets two parallel sets of row storage, one for hidden rows and one for all rows, each a
    ''' DataTable plus matching lists of transactions, visibility flags and custom colors.
    ''' </summary>
    Private Sub BuildDataSource()
        Dim _MethodBase As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(_MethodBase, "Shared.Transaction Account Ledger", False)
        Dim _Stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            mHiddenRowsSource = New DataTable
            ' Both tables are given the same eight columns in the same order, so a row can be
            ' copied from one to the other by position.
            mHiddenRowsSource.Columns.Add("Posting Date", GetType(Date))
            mHiddenRowsSource.Columns.Add("Posting Code", GetType(String))
            mHiddenRowsSource.Columns.Add("Description", GetType(String))
            mHiddenRowsSource.Columns.Add("Notation", GetType(String))
            mHiddenRowsSource.Columns.Add("Ref #", GetType(String))
            mHiddenRowsSource.Columns.Add("Amount", GetType(Decimal))
            mHiddenRowsSource.Columns.Add("Open Amount", GetType(Decimal))
            mHiddenRowsSource.Columns.Add("Balance", GetType(Decimal))
            ' These lists hold one entry per DataTable row, so their indexes must stay in step
            ' with the hidden table.
            mHiddenARTS = New ArrayList
            mHiddenVisibles = New List(Of Boolean)
            mHiddenCustomColors = New ArrayList
            mAllRowsSource = New DataTable
            mAllRowsSource.Columns.Add("Posting Date", GetType(Date))
            mAllRowsSource.Columns.Add("Posting Code", GetType(String))
            mAllRowsSource.Columns.Add("Description", GetType(String))
            mAllRowsSource.Columns.Add("Notation", GetType(String))
            mAllRowsSource.Columns.Add("Ref #", GetType(String))
            mAllRowsSource.Columns.Add("Amount", GetType(Decimal))
            mAllRowsSource.Columns.Add("Open Amount", GetType(Decimal))
            mAllRowsSource.Columns.Add("Balance", GetType(Decimal))
            ' These lists are the all-rows counterparts and must stay in step with mAllRowsSource
            ' row by row.
            mAllARTS = New ArrayList
            mAllVisibles = New List(Of Boolean)
            mAllCustomColors = New ArrayList
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(_MethodBase, ex)
            Throw
        Finally
            _Stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(_MethodBase, _Stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region


End Class
