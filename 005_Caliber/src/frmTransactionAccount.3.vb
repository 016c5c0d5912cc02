' Runs the transaction account ledger form. The constructors build the form, optionally take the
' transaction-account rows shown in dgTAccts, and then apply role-based permissions to toolbar and
' menu items. Callers then pick one load entry point: LoadForm with a transaction account (data
' comes through the lazily created presenter), LoadForm with one AR transaction (threaded load,
' then that transaction is focused and opened), or LoadFormFromSearchResults (account chosen in
' dgTAccts, with a transaction ID stored for later selection). Every method except the
' constructors wraps its body in the same timing and fault logging.
#Region "Imports"

Imports System.ComponentModel
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports Telmevia.AP.BLL

#End Region

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

#Region "Variables"

#Region "Booleans"
    ''' <summary>
    ''' Editing flag for the loaded ledger, set by every load entry point as the inverse of its
    ''' bEditable argument; it starts True, so the form is read-only until a load says otherwise.
    ''' </summary>
    Dim bIsReadOnly As Boolean = True
    Dim bIsLoading As Boolean = False
    Dim bIsNormal As Boolean = True
    Dim TAcctName As String = ""
    Dim mTAcctNumber As String = ""
    Dim mClientName As String = ""
    ''' <summary>
    ''' Permission-based flag set by LoadPermissions from the "Manage AR Transactions" role
    ''' property; it is separate from bIsReadOnly, which comes from the caller's bEditable argument.
    ''' </summary>
    Private bReadOnly As Boolean = False
#End Region

#Region "Objects"

#Region "Common Objects"

#Region "AR Objects"
    Dim mScoreData As DelinqScore_Data
    Dim mMaxDelinquencyStageName As String = ""
    Dim mArPrintOut As ArrayList = New ArrayList
#End Region

#Region "Other Common Objects"
#End Region

#End Region

#Region "Other Forms"
    Dim bIsReloading As Boolean = False
    ''' <summary>
    ''' The presenter is built on the first access to .Value, which in this code happens in
    ''' LoadForm(UnitAccount, TransactionAccount). It is handed this form as its view along with
    ''' Globals.DT, so it is never created for forms loaded only through the other entry points.
    ''' </summary>
    Private _transactionAccountPresenter As New Lazy(Of TransactionAccountPresenter)(Function() New TransactionAccountPresenter(Me, Globals.DT))
    Dim mNotesLoc As Point = Point.Empty
#End Region

    Dim bDemoMode As Boolean = False
    Dim bSkipLoad As Boolean = False
#End Region

#Region "Threading"
    ''' <summary>
    ''' Declared WithEvents so that any Handles clauses for this worker attach to each new instance
    ''' that LoadTransactionAccount_THREADED assigns here.
    ''' </summary>
    Dim WithEvents bwLoadTransactions As BackgroundWorker
#End Region

#Region "DLL Objects"
#End Region

#Region "Extra Variables"
    Dim mbFormLoading As Boolean = False
#End Region

#Region "Form Level Variables (Used For Selecting Transactions)"
    ''' <summary>
    ''' These four fields hold a pending selection request: LoadFormFromSearchResults sets
    ''' bSelectTransaction and iTransactionID when it is given a positive transaction ID.
    ''' </summary>
    Dim bLoadReturnedItemWizard As Boolean = False
    Dim bOpenThisTransaction As Boolean = False
    Dim bSelectTransaction As Boolean = False
    Dim iTransactionID As Integer = 0
#End Region

    Private mLastLoadedTAcctID As Integer = -1
    Private mRowToSelect As Integer = -1

#Region "DataGridView"
#End Region

#Region "Forced settings"
    Private mIndicatorLineColor As Pen = New Pen(Color.Blue, 2)
#End Region

#End Region

#Region "Procedures"
    Public Sub New()

        ' Set before InitializeComponent, so the flag is already True while designer code runs and
        ' raises events.
        mbFormLoading = True

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        LoadSettings()
        ' The parameterless constructor has no account rows to show, so the account list grid
        ' stays hidden. The row-taking constructors make it visible.
        dgTAccts.Visible = False
        LoadPermissions()

    End Sub

    ''' <summary>
    ''' The collection's rows are copied one by one into a new list, so later changes to the
    ''' caller's collection do not change mDGVRows. The account list is filled before
    ''' LoadPermissions runs.
    ''' </summary>
    Public Sub New(ByRef rows As System.Windows.Forms.DataGridViewRowCollection, Optional ByVal skipLoad As Boolean = False)

        mbFormLoading = True

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bSkipLoad = skipLoad
        ' Add any initialization after the InitializeComponent() call.
        LoadSettings()
        dgTAccts.Visible = True
        mDGVRows = New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In rows
            mDGVRows.Add(row)
        Next
        Me.LoadTransactionAccountsBox()
        LoadPermissions()

    End Sub

    ''' <summary>
    ''' Unlike the collection overload, this stores the caller's list object itself. The form and
    ''' the caller therefore share one list, and additions or removals on either side are seen by
    ''' both.
    ''' </summary>
    Public Sub New(ByRef rows As List(Of DataGridViewRow), Optional ByVal skipLoad As Boolean = False)

        mbFormLoading = True

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bSkipLoad = skipLoad
        ' Add any initialization after the InitializeComponent() call.
        LoadSettings()
        dgTAccts.Visible = True
        mDGVRows = rows
        Me.LoadTransactionAccountsBox()
        LoadPermissions()

    End Sub

    Private Sub LoadPermissions()
        ' Each method gets its own MethodBase by reflection for the logger. The name, binding
        ' flags and parameter type array must match the method's signature, or GetMethod returns
        ' Nothing.
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            ' The second argument to CheckRoleProperty is passed as True here and for the request
            ' permission. The Administrator check further down omits it.
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage AR Transactions", True) Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            ' Users without manage rights lose the new and refund buttons and every direct-edit
            ' menu item. Request items stay visible only if they hold "Allow AR Entry Requests";
            ' if they lack it, those items and sep1 are hidden too.
            If bReadOnly Then

                tsbNew.Enabled = Not bReadOnly
                tsbRefund.Enabled = Not bReadOnly
                AddNewEntryToolStripMenuItem.Visible = False
                EditEntryToolStripMenuItem.Visible = False
                ReverseEntryToolStripMenuItem.Visible = False
                mniTransferTransaction.Visible = False
                mniPartialCreditReversal.Visible = False
                RefundToolStripMenuItem.Visible = False
                sep2.Visible = False

                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Allow AR Entry Requests", True) Then

                    RequestCorrectionToolStripMenuItem.Visible = False
                    RequestNewEntryToolStripMenuItem.Visible = False
                    RequestRefundToolStripMenuItem.Visible = False
                    RequestReversalToolStripMenuItem.Visible = False
                    sep1.Visible = False

                End If

            ElseIf Not SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Then

                RequestCorrectionToolStripMenuItem.Visible = False
                RequestNewEntryToolStripMenuItem.Visible = False
                RequestRefundToolStripMenuItem.Visible = False
                RequestReversalToolStripMenuItem.Visible = False
                sep2.Visible = False

            End If

            'Show or hide the Deposits button based on whether it is enabled/disabled in the Cash Receipts settings screen
            If Globals.gDepositSettings.UseDepositSlips Then

                tsbDeposits.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

            Else

                tsbDeposits.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            End If

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

#Region "Functions"
    Public Sub LoadFormFromSearchResults(ByVal cUnitAccount As UnitAccount, ByVal TAcctID As Integer, ByVal arTransID As Integer, ByVal bEditable As Boolean)
        ' This method is public, so the default GetMethod binding finds it by its four parameter
        ' types alone.
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("LoadFormFromSearchResults", New Type() {GetType(UnitAccount), GetType(Integer), GetType(Integer), GetType(Boolean)})
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, TAcctID, arTransID, bEditable}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            'THIS FUNCTION WAS CREATED TO LOAD THIS FORM FROM CALIBER SEARCH ONLY AND ALLOW THE USER TO SELECT A TRANSACTION WITHIN 
            'THIS FORM AT THE SAME TIME AFTER LOADING THE FORM TO THE FOCUSED AR TRANSACTION IN THIS FORM!

            gvmain.RowHeight = 22
            ' These grid options lock down find, filtering, grouping, sorting, column moving and
            ' row sizing. The same block is repeated in both LoadForm overloads, so a change to
            ' the grid's behaviour has to be made in all three places.
            gvmain.OptionsFind.AllowFindPanel = False
            gvmain.OptionsFilter.AllowFilterEditor = False
            gvmain.OptionsCustomization.AllowGroup = False
            gvmain.OptionsCustomization.AllowSort = False
            gvmain.OptionsCustomization.AllowFilter = False
            gvmain.OptionsCustomization.AllowColumnMoving = False
            gvmain.OptionsCustomization.AllowRowSizing = False
            gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

            dgMain.ForceInitialize()

            bIsLoading = True

            ' The form is hidden while the account is chosen and loaded. Nothing in this method
            ' shows it again, so showing it is left to the caller.
            Hide()

            mCurUnitAccount = cUnitAccount
            mPriContact = mCurUnitAccount.PrimaryContact
            bIsReadOnly = Not bEditable
            bIsNormal = True

            ' Each dgTAccts row carries its TransactionAccount in Tag. The first row whose TAcctID
            ' matches becomes the sole selection and current account, and its data is loaded. If
            ' no row matches, LoadThisTransactionAccount is not called and
            ' mCurUnitTransactionAccount keeps its earlier value.
            For Each r As DataGridViewRow In dgTAccts.AllRows
                If DirectCast(r.Tag, TransactionAccount).TAcctID = TAcctID Then
                    dgTAccts.ClearSelection()
                    dgTAccts.SelectRow(r)
                    mCurUnitTransactionAccount = DirectCast(r.Tag, TransactionAccount)
                    LoadThisTransactionAccount()
                    Exit For
                End If
            Next

            ' RefreshAccountBoxDetails dereferences mCurUnitTransactionAccount for every row, so
            ' it is only called once an account is set.
            If mCurUnitTransactionAccount IsNot Nothing Then
                RefreshAccountBoxDetails()
            End If

            ' The transaction is not selected here. The ID is only stored in iTransactionID with
            ' bSelectTransaction set, for later use; zero or a negative ID leaves both fields
            ' unchanged.
            If arTransID > 0 Then
                bSelectTransaction = True
                iTransactionID = arTransID
            End If

            mClientName = SharedObjects.Globals.GetClientNameFromID(mCurUnitAccount.ClientID)

            bIsLoading = False

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the transaction by ID in ARTCollection and uses its position there as the grid's
    ''' data-source index. If no transaction matches, nothing happens and even the grid's current
    ''' selection is kept.
    ''' </summary>
    Public Sub SelectTransaction(ByVal arTransID As Integer)
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("SelectTransaction", New Type() {GetType(Integer)})
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", New Object() {arTransID}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rowIndex As Integer
            Dim iLocRowHandle As Integer

            For Each art As ARTransaction In ARTCollection
                'Find the correct transaction by it's specific ID
                If art.ID = arTransID Then

                    'Start code
                    gvmain.ClearSelection()
                    Try
                        rowIndex = ARTCollection.IndexOf(art)
                        ' When RowVisibility reports True for this index, the show-reversals
                        ' toggle is pressed. DoEvents then lets queued UI messages run before the
                        ' row handle is looked up.
                        If RowVisibility(rowIndex) Then 'Turn on the option to show all entries and then continue.
                            tsbShowReversals.Down = True
                            System.Windows.Forms.Application.DoEvents()
                        End If

                        ' GetRowHandle turns the ARTCollection index into the view's row handle.
                        ' The row is then selected, focused and scrolled into view.
                        iLocRowHandle = gvmain.GetRowHandle(rowIndex)
                        gvmain.SelectRow(iLocRowHandle)
                        gvmain.FocusedRowHandle = iLocRowHandle
                        gvmain.MakeRowVisible(iLocRowHandle)
                    Catch ex As Exception
                    End Try
                    'End code
                    Exit For
                End If
            Next

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The MethodBase lookup uses MakeByRefType because both object parameters are ByRef. That is
    ''' also what keeps this overload apart from the ARTransaction overload in GetMethod.
    ''' </summary>
    Public Sub LoadForm(ByRef cUnitAccount As UnitAccount, ByRef cTransactionAccount As TransactionAccount, ByVal bEditable As Boolean)
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("LoadForm", New Type() {GetType(UnitAccount).MakeByRefType(), GetType(TransactionAccount).MakeByRefType(), GetType(Boolean)})
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, cTransactionAccount, bEditable}, True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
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
            mPriContact = mCurUnitAccount.PrimaryContact
            bIsReadOnly = Not bEditable
            bIsNormal = True

            ' Data for this path comes from the presenter, not the background worker. True is
            ' passed through to its LoadData.
            _transactionAccountPresenter.Value.LoadData(True)

            ' RefreshAccountBoxDetails needs both fields assigned just above. Moving this call
            ' before those assignments would break it.
            RefreshAccountBoxDetails()

            mClientName = SharedObjects.Globals.GetClientNameFromID(mCurUnitAccount.ClientID)

            bIsLoading = False

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites cell 0 of every account row as the unit account number joined directly to the row's
    ''' SystemTAcctID; for example, AccountNumber "1001" with SystemTAcctID 2 gives "10012". It also
    ''' selects the row of the current transaction account. Earlier selections are not cleared here,
    ''' and mCurUnitTransactionAccount must not be Nothing when any rows exist.
    ''' </summary>
    Private Sub RefreshAccountBoxDetails()
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("RefreshAccountBoxDetails", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            For Each r As DataGridViewRow In dgTAccts.AllRows
                dgTAccts.SetCellValue(r, 0, mCurUnitAccount.AccountNumber & DirectCast(r.Tag, TransactionAccount).SystemTAcctID)
                If DirectCast(r.Tag, TransactionAccount).TAcctID = mCurUnitTransactionAccount.TAcctID Then
                    dgTAccts.SelectRow(r)
                End If
            Next

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ledger focused on one AR transaction. bIsNormal is False on this path, unlike the
    ''' other two entry points.
    ''' </summary>
    Public Sub LoadForm(ByRef cUnitAccount As UnitAccount, ByRef art As ARTransaction, ByVal bEditable As Boolean)
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("LoadForm", New Type() {GetType(UnitAccount).MakeByRefType(), GetType(ARTransaction).MakeByRefType(), GetType(Boolean)})
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", New Object() {cUnitAccount, art, bEditable}, True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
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
            mPriContact = mCurUnitAccount.PrimaryContact
            bIsReadOnly = Not bEditable
            bIsNormal = False

            Dim tRowIndex As Integer = -1

            ' The form is shown before the threaded load, whose modal status dialog blocks here
            ' until it is closed. ARTCollection is searched only after that, once the dialog has
            ' closed.
            Show()
            LoadTransactionAccount_THREADED()

            For Each at As ARTransaction In ARTCollection
                If at.ID = mCurTransaction.ID Then
                    ' A transaction that is reversed, or that points to a reversal, may not be
                    ' visible in the default view. The show-reversals click handler is run (only
                    ' if the toggle is not already down), and DoEvents lets the grid update before
                    ' the row is focused.
                    If at.Reversed = True Or at.ReversalID > 0 Then
                        If tsbShowReversals.Down = False Then
                            tsbShowReversals_Click(Me, EventArgs.Empty)
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    End If
                    tRowIndex = ARTCollection.IndexOf(at)
                    ' The transaction's position in ARTCollection is taken as the data-source
                    ' index and mapped to a row handle.
                    gvmain.FocusedRowHandle = gvmain.GetRowHandle(tRowIndex)
                    Exit For
                End If
            Next

            mClientName = SharedObjects.Globals.GetClientNameFromID(mCurUnitAccount.ClientID)

            ' The double-click handler is called directly with placeholder sender and args to open
            ' the focused row. If the transaction was not found above, it opens whatever row is
            ' already focused.
            dgMain_CellDoubleClick(New Object, New EventArgs)

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub ReloadThisTransactionAccount()
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("ReloadThisTransactionAccount", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            ' The grid is detached from its data before reloading. bIsReloading stays True only
            ' while the threaded load runs; it is not reset if that load throws.
            dgMain.DataSource = Nothing

            bIsReloading = True

            dgMain.Refresh()
            LoadTransactionAccount_THREADED()

            bIsReloading = False

            ' New data tables are built only when SourceDT is Nothing; otherwise the existing
            ' sources are kept.
            If SourceDT Is Nothing Then BuildDataSource()

            dgMain.Refresh()

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub LoadTransactionAccount_THREADED()
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("LoadTransactionAccount_THREADED", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            ' A fresh worker is created on every load, and assigning it to the WithEvents field
            ' attaches its handlers. RunWorkerAsync starts DoWork on a thread-pool thread before
            ' the status dialog opens.
            bwLoadTransactions = New BackgroundWorker

            bwLoadTransactions.RunWorkerAsync()

            fStatus = New frmStatus("Loading Transactions.", True)
            ' ShowDialog blocks this method until fStatus is closed. The layout resume and redraw
            ' below therefore run only after that.
            fStatus.ShowDialog()


            dgMain.ResumeLayout()
            dgMain.Update()

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

    ''' <summary>
    ''' Builds two empty tables with identical column names, order and types. Switching the grid
    ''' between them keeps the same columns, and any change to one schema has to be copied to the
    ''' other.
    ''' </summary>
    Private Sub BuildDataSource()
        Dim thisMethod As MethodBase = GetType(frmTransactionAccount).GetMethod("BuildDataSource", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing)
        LoggingService.MethodTimeLogger.Enter(thisMethod, "Shared.Transaction Account Ledger", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            'This subroutine now creates TWO datasources for the datagridview. One source has all the rows. 
            'The other datasource only has visible rows (not reversals, not refunds, not corrections)
            'Which one is used depends on whether the Show All button is activated or not.

            'Create the table to use as the datasource (ALL ROWS FOR NOT SPECIFIED)
            mHiddenRowsSource = New DataTable
            mHiddenRowsSource.Columns.Add("Posting Date", GetType(Date))
            mHiddenRowsSource.Columns.Add("Posting Code", GetType(String))
            mHiddenRowsSource.Columns.Add("Description", GetType(String))
            mHiddenRowsSource.Columns.Add("Notation", GetType(String))
            mHiddenRowsSource.Columns.Add("Ref #", GetType(String))
            mHiddenRowsSource.Columns.Add("Amount", GetType(Decimal))
            mHiddenRowsSource.Columns.Add("Open Amount", GetType(Decimal))
            mHiddenRowsSource.Columns.Add("Balance", GetType(Decimal))

            'Create the ArrayList that will contain the transactions in order from the screen
            mHiddenARTS = New ArrayList

            'Create the arraylist that will contain the visibility of the rows for hidden rows datasource
            mHiddenVisibles = New List(Of Boolean)

            'Create the arraylist that will contain the custom cell colors for each row for hidden rows datasource
            mHiddenCustomColors = New ArrayList

            'Create the table to use as the datasource (ALL ROWS)
            mAllRowsSource = New DataTable
            mAllRowsSource.Columns.Add("Posting Date", GetType(Date))
            mAllRowsSource.Columns.Add("Posting Code", GetType(String))
            mAllRowsSource.Columns.Add("Description", GetType(String))
            mAllRowsSource.Columns.Add("Notation", GetType(String))
            mAllRowsSource.Columns.Add("Ref #", GetType(String))
            mAllRowsSource.Columns.Add("Amount", GetType(Decimal))
            mAllRowsSource.Columns.Add("Open Amount", GetType(Decimal))
            mAllRowsSource.Columns.Add("Balance", GetType(Decimal))

            'Create the ArrayList that will contain the transactions in order from the screen
            mAllARTS = New ArrayList

            'Create the arraylist that will contain the visibility of the rows for all rows datasource
            mAllVisibles = New List(Of Boolean)

            'Create the arraylist that will contain the custom cell colors for each row for all rows datasource
            mAllCustomColors = New ArrayList

        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(thisMethod, logEx)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(thisMethod, swTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

End Class
