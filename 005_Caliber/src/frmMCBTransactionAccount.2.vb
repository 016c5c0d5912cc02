' A form shows a client's transaction accounts in the side grid dgTAccts and the transactions of
' the chosen account in the DevExpress grid view gvmain. The constructors fill mDGVRows, either
' from rows the caller passes or from a stored procedure. LoadTransactionAccountsBox then turns
' those rows into dgTAccts rows whose Tag is a TransactionAccount. Callers then use one of the
' LoadForm variants to set the grid options, choose the account or transaction and start loading,
' with flags such as bIsLoading marking the work in progress. Transactions live in two parallel
' tables: one with all rows and one with fewer rows. SwitchDataSource swaps between them and
' carries the selected transaction across.
Imports CDAcha
Imports CDAcha.clsHelper
Imports EO.Pdf
Imports AlmeVo
Imports MCBClasses.MCBTransactions
Imports SharedObjects
Imports ToolTips

Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Private mClientID As Integer = 0

    ''' <summary>
    ''' bIsReadOnly comes from the caller's bEditable in each load method. bReadOnly, below, comes
    ''' from the user's role in LoadPermissions.
    ''' </summary>
    Private bIsReadOnly As Boolean = True
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Set True by the account-based load methods and False by LoadForm when it starts from a
    ''' single transaction.
    ''' </summary>
    Private bIsNormal As Boolean = True

    Private TAcctName As String = ""
    Private mTAcctNumber As String = ""
    Private mClientName As String = ""
    Private bReadOnly As Boolean = False
    Private mArPrintOut As New ArrayList
    ''' <summary>
    ''' True only while ReloadThisTransactionAccount runs the blocking threaded load.
    ''' </summary>
    Private bIsReloading As Boolean = False
    Private mTokenID As Integer = 0
    Dim WithEvents talbero As QUAVENO.Integration
    Dim WithEvents elmenia As ZalnoTia.AllianceAPI
    Dim bDemoMode As Boolean = False

    Private bSkipLoad As Boolean = False
    Private mbFormLoading As Boolean = False
    Private bOpenThisTransaction As Boolean = False
    ''' <summary>
    ''' Set with iTransactionID by LoadFormFromSearchResults when a transaction ID above zero is
    ''' passed, so that transaction can be selected after its account has loaded.
    ''' </summary>
    Private bSelectTransaction As Boolean = False
    Private iTransactionID As Integer = 0
    Private mMCBClientID As Integer = 0
    Private mRowToSelect As Integer = -1

    Private mIndicatorLineColor As New Pen(Color.Blue, 2)

    ''' <summary>
    ''' Write-only: the form stores the value and callers cannot read it back.
    ''' </summary>
    Public WriteOnly Property OpenThisTransaction As Boolean
        Set(value As Boolean)
            bOpenThisTransaction = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the form with no account list, so dgTAccts is hidden and mDGVRows is not filled here.
    ''' </summary>
    Public Sub New(mcbclientid As Integer)
        mbFormLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mMCBClientID = mcbclientid
        Call LoadSettings()
        dgTAccts.Visible = False
        Call LoadPermissions()
    End Sub

    ''' <summary>
    ''' Copies the collection into a new list, so later changes to the caller's collection do not
    ''' reach mDGVRows; the row objects themselves are still the caller's.
    ''' </summary>
    Public Sub New(ByRef rows As DataGridViewRowCollection, mcbclientid As Integer, skipLoad As Boolean)

        mbFormLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mMCBClientID = mcbclientid
        bSkipLoad = skipLoad
        Call LoadSettings()
        dgTAccts.Visible = True
        mDGVRows = New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In rows
            mDGVRows.Add(r)
        Next
        Call LoadTransactionAccountsBox()
        Call LoadPermissions()
    End Sub

    ''' <summary>
    ''' Unlike the collection overload, this keeps the caller's list object itself, so both sides
    ''' see any later change to it.
    ''' </summary>
    Public Sub New(ByRef rows As List(Of DataGridViewRow), mcbclientid As Integer, skipLoad As Boolean)

        mbFormLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mMCBClientID = mcbclientid
        bSkipLoad = skipLoad
        Call LoadSettings()
        dgTAccts.Visible = True
        mDGVRows = rows
        Call LoadTransactionAccountsBox()
        Call LoadPermissions()
    End Sub

    ''' <summary>
    ''' Opens the form from one AR transaction. The IDs are set before InitializeComponent, the
    ''' account list is read from the database with art.TAcctID as the selected account, and the
    ''' form is always read-only with loading skipped. LoadSettings and the icon setup used by the
    ''' other constructors are not called here.
    ''' </summary>
    Public Sub New(mcbClientId As Integer, clientId As Integer, art As Common_Objects.ARTransaction)

        bIsLoading = True
        mMCBClientID = mcbClientId
        mClientID = clientId

        mbFormLoading = True
        InitializeComponent()
        bSkipLoad = True
        bReadOnly = True
        LoadUnitTransactionAccounts(art.TAcctID)

        bIsLoading = True
        LoadTransactionAccountsBox()
        bIsLoading = True
        LoadPermissions()
    End Sub


    ''' <summary>
    ''' Runs the summary procedure for mClientID and adds one row per result row to a fresh
    ''' mDGVRows, each tagged with a TransactionAccount. If SelectFill fails, mDGVRows stays empty.
    ''' mCurUnitTransactionAccount changes only when a row's TAcctID equals selectedTacct.
    ''' </summary>
    Private Sub LoadUnitTransactionAccounts(selectedTacct As Integer)
        mDGVRows = New List(Of DataGridViewRow)
        Dim s As String = ""
        Dim sError As String = ""

        Dim transactionAccount As Common_Objects.TransactionAccount

        Dim dsSums As New DataSet
        'Main Loop
        bIsLoading = True
        s = "EXEC [MCB_LoadUnitTransactionAccountSummary] " & xNullFunctions.iNull(mClientID, 1)
        If DT.SelectFill(s, "Sum", dsSums, sError) Then
            For Each r As DataRow In dsSums.Tables("Sum").Rows
                Dim newTransAcctRow As New ControlsLib.DJDataGridViewRow
                transactionAccount = New Common_Objects.TransactionAccount
                transactionAccount.TAcctID = xNullFunctions.iNull(r("TAcctID"))
                transactionAccount.TAcctName = xNullFunctions.sNull(r("TAcctName"))
                transactionAccount.IsDefault = xNullFunctions.bNull(r("IsDefault"))

                If r.Table.Columns.Contains("HasException") Then
                    Dim hasEx = xNullFunctions.bNull(r("HasException"))
                End If

                'the Tag will be a transactionAccount class
                newTransAcctRow.Tag = transactionAccount
                ' The default account gets a "*" prefix: for example, IsDefault True with name
                ' "Rent" shows "*Rent" beside its Balance.
                Call newTransAcctRow.CreateCells(dgTAccts, IIf(xNullFunctions.bNull(r("IsDefault")), "*", "") & xNullFunctions.sNull(r("TAcctName")), xNullFunctions.decNull(r("Balance"), 0, True))

                'only the Unit/transactonAccount that was open, was the one that was selected
                If selectedTacct = transactionAccount.TAcctID Then
                    mCurUnitTransactionAccount = transactionAccount
                End If
                newTransAcctRow.Tag = transactionAccount

                mDGVRows.Add(newTransAcctRow)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Read-only mode follows the "Manage AR Transactions" role, and the deposits button shows only
    ''' when deposit slips are turned on. Each call overwrites bReadOnly, including the True set by
    ''' the ARTransaction constructor.
    ''' </summary>
    Private Sub LoadPermissions()
        If Not gUsr.CheckRoleProperty("Manage AR Transactions", True) Then
            bReadOnly = True
        Else
            bReadOnly = False
        End If
        If gDepositSettings.UseDepositSlips Then
            tsbDeposits.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            tsbDeposits.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

    End Sub

    ''' <summary>
    ''' Hides the form while it selects the account row whose Tag has the given TAcctID and loads
    ''' that account straight away. The transaction is not selected here; it is only recorded
    ''' through bSelectTransaction and iTransactionID. If no row matches, no account is loaded.
    ''' </summary>
    Public Sub LoadFormFromSearchResults(clientid As Integer, TAcctID As Integer, arTransID As Integer, bEditable As Boolean)

        gvmain.RowHeight = 22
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
        Me.Hide()
        bIsReadOnly = Not bEditable

        bIsNormal = True

        For Each r As DataGridViewRow In dgTAccts.AllRows
            ' The cast relies on each dgTAccts row having a TransactionAccount Tag, which
            ' LoadTransactionAccountsBox sets.
            If CType(r.Tag, Common_Objects.TransactionAccount).TAcctID = TAcctID Then
                dgTAccts.ClearSelection()
                dgTAccts.SelectRow(r)
                mCurUnitTransactionAccount = CType(r.Tag, Common_Objects.TransactionAccount)
                Call LoadThisTransactionAccount()
                Exit For
            End If
        Next
        If arTransID > 0 Then
            bSelectTransaction = True
            iTransactionID = arTransID
        End If

        mClientName = SharedObjects.Globals.GetClientNameFromID(clientid)
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Uses the transaction's position in ARTCollection as the grid row handle, so the grid's rows
    ''' must be in collection order.
    ''' </summary>
    Public Sub SelectTransaction(arTransID As Integer)
        For Each transaction As Common_Objects.ARTransaction In ARTCollection
            If transaction.ID = arTransID Then

                gvmain.ClearSelection()
                Try
                    Dim transactionIndex = ARTCollection.IndexOf(transaction)
                    ' When RowVisibility reports True for that index, the reversals toggle is
                    ' pressed, and DoEvents lets the resulting source switch run before the row is
                    ' selected.
                    If RowVisibility(transactionIndex) = True Then
                        tsbShowReversals.Down = True
                        Application.DoEvents()
                    End If
                    gvmain.SelectRow(transactionIndex)
                    gvmain.FocusedRowHandle = transactionIndex
                    gvmain.MakeRowVisible(transactionIndex)
                    Exit For
                Catch ex As Exception
                    If ex.Message = "" Then
                    End If
                    Exit For
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets the current account but does not load its transactions. Every dgTAccts row with a
    ''' matching TAcctID is selected, without clearing the earlier selection.
    ''' </summary>
    Public Sub LoadForm(clientid As Integer, ByRef cTransactionAccount As Common_Objects.TransactionAccount, bEditable As Boolean)

        gvmain.RowHeight = 22
        gvmain.OptionsFind.AllowFindPanel = False
        gvmain.OptionsFilter.AllowFilterEditor = False
        gvmain.OptionsCustomization.AllowGroup = False
        gvmain.OptionsCustomization.AllowSort = False
        gvmain.OptionsCustomization.AllowFilter = False
        gvmain.OptionsCustomization.AllowColumnMoving = False
        gvmain.OptionsCustomization.AllowRowSizing = False
        gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

        mClientID = clientid
        mCurUnitTransactionAccount = cTransactionAccount
        bIsReadOnly = Not bEditable

        bIsNormal = True
        For Each r As DataGridViewRow In dgTAccts.AllRows
            If CType(r.Tag, Common_Objects.TransactionAccount).TAcctID = mCurUnitTransactionAccount.TAcctID Then
                dgTAccts.SelectRow(r)
            End If
        Next

        mClientName = SharedObjects.Globals.GetClientNameFromID(mClientID)
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Selects the first matching account row, then loads its transactions through the blocking
    ''' threaded loader. If nothing matches, mCurUnitTransactionAccount keeps its previous value.
    ''' </summary>
    Public Sub LoadFormWithDetails(clientid As Integer, tAcctID As Integer, bEditable As Boolean)

        gvmain.RowHeight = 22
        gvmain.OptionsFind.AllowFindPanel = False
        gvmain.OptionsFilter.AllowFilterEditor = False
        gvmain.OptionsCustomization.AllowGroup = False
        gvmain.OptionsCustomization.AllowSort = False
        gvmain.OptionsCustomization.AllowFilter = False
        gvmain.OptionsCustomization.AllowColumnMoving = False
        gvmain.OptionsCustomization.AllowRowSizing = False
        gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

        mClientID = clientid
        bIsReadOnly = Not bEditable

        bIsNormal = True
        For Each r As DataGridViewRow In dgTAccts.AllRows
            If CType(r.Tag, Common_Objects.TransactionAccount).TAcctID = tAcctID Then
                mCurUnitTransactionAccount = CType(r.Tag, Common_Objects.TransactionAccount)
                dgTAccts.ClearSelection()
                dgTAccts.SelectRow(r)
                Exit For
            End If
        Next

        mClientName = SharedObjects.Globals.GetClientNameFromID(mClientID)
        bIsLoading = False
        LoadTransactionAccount_THREADED()
    End Sub

    ''' <summary>
    ''' Searches each grouped transaction's ARTransactions for the ID and focuses the first group
    ''' that holds it. The View Details click is raised only after a row has been focused, so it
    ''' does nothing when the ID is absent.
    ''' </summary>
    Public Sub OpenTransactionDetail(arTransactionId As Integer)
        Dim selectedRowIndex As Integer = -1
        For Each transaction As IMcbTransaction In ARTCollection
            Dim match = transaction.ARTransactions.Any(Function(r) r.ID = arTransactionId)
            If match Then
                selectedRowIndex = ARTCollection.IndexOf(transaction)
                gvmain.FocusedRowHandle = gvmain.GetRowHandle(selectedRowIndex)
                Exit For
            End If
        Next

        If (selectedRowIndex > -1) Then
            ViewDetailsToolStripMenuItem.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows the form, loads transactions (the call returns only after the status dialog closes),
    ''' then focuses the first transaction with the same RefundInvoiceID and TransactionType.
    ''' Finally it opens that transaction through the double-click handler.
    ''' </summary>
    Public Sub LoadForm(clientid As Integer, ByRef art As IMcbTransaction, bEditable As Boolean)

        gvmain.RowHeight = 22
        gvmain.OptionsFind.AllowFindPanel = False
        gvmain.OptionsFilter.AllowFilterEditor = False
        gvmain.OptionsCustomization.AllowGroup = False
        gvmain.OptionsCustomization.AllowSort = False
        gvmain.OptionsCustomization.AllowFilter = False
        gvmain.OptionsCustomization.AllowColumnMoving = False
        gvmain.OptionsCustomization.AllowRowSizing = False
        gvmain.OptionsCustomization.CustomizationFormSearchBoxVisible = False

        mClientID = clientid
        mCurTransaction = art
        bIsReadOnly = Not bEditable

        bIsNormal = False

        Dim rowIndex As Integer = -1

        Me.Show()

        Call LoadTransactionAccount_THREADED()

        For Each transaction As IMcbTransaction In ARTCollection

            If transaction.RefundInvoiceID = mCurTransaction.RefundInvoiceID AndAlso
                transaction.TransactionType = mCurTransaction.TransactionType Then

                ' A reversed match may be missing from the reduced source, so the reversals toggle
                ' handler runs first and DoEvents lets the switch finish before the row handle is
                ' looked up.
                If transaction.IsReversed() AndAlso tsbShowReversals.Down = False Then
                    tsbShowReversals_Click(Me, EventArgs.Empty)
                    Application.DoEvents()
                End If

                rowIndex = ARTCollection.IndexOf(transaction)
                gvmain.FocusedRowHandle = gvmain.GetRowHandle(rowIndex)
                Exit For
            End If
        Next


        mClientName = SharedObjects.Globals.GetClientNameFromID(mClientID)

        ' The handler is called directly with a plain Object sender, so it must not rely on the
        ' sender being the grid.
        dgMain_CellDoubleClick(New Object(), New EventArgs())
    End Sub

    ''' <summary>
    ''' Rebuilds dgTAccts from mDGVRows. An Object() Tag holds the account in element 0 and, in
    ''' element 1, a row read by its "Balance" column. A TransactionAccount Tag takes its balance
    ''' from the row's second cell, keeping 0 if that read fails.
    ''' </summary>
    Private Sub LoadTransactionAccountsBox()
        dgTAccts.ClearDG()
        For Each rw As DataGridViewRow In mDGVRows
            Dim t As New ControlsLib.DJDataGridViewRow
            Dim trAcct As Common_Objects.TransactionAccount = Nothing
            Dim balance As Decimal = 0

            If TypeOf (rw.Tag) Is Object() Then
                'LoadUnit show selected units transactions
                Dim objectList = CType(rw.Tag, Object())
                trAcct = CType(objectList(0), Common_Objects.TransactionAccount)
                balance = xNullFunctions.decNull(objectList(1)("Balance"))
                t.Tag = trAcct
            ElseIf TypeOf (rw.Tag) Is Common_Objects.TransactionAccount Then
                'LoadTransactionAccount, shows a single Transaction Account
                t.Tag = rw.Tag
                trAcct = CType(rw.Tag, Common_Objects.TransactionAccount)

                Try
                    balance = CType(rw, ControlsLib.DJDataGridViewRow).CellContent(1)
                Catch
                End Try
            End If

            t.CreateCells(dgTAccts, trAcct.TAcctName, balance)
        Next

        dgTAccts.SetProperties()
    End Sub

    ''' <summary>
    ''' The data source is cleared before the reload. The reload blocks until the status dialog
    ''' closes, so bIsReloading covers the whole load. The data tables are built only if SourceDT is
    ''' still Nothing.
    ''' </summary>
    Private Sub ReloadThisTransactionAccount()
        dgMain.DataSource = Nothing
        bIsReloading = True
        dgMain.Refresh()
        Call LoadTransactionAccount_THREADED()
        bIsReloading = False
        If SourceDT Is Nothing Then
            BuildDataSource()
        End If

        dgMain.Refresh()

    End Sub

    ''' <summary>
    ''' RunWorkerAsync starts the work on a thread-pool thread. ShowDialog then blocks this method,
    ''' while still pumping messages, until fStatus is closed, so callers continue only after
    ''' loading has finished. The layout and display of dgMain are refreshed afterwards.
    ''' </summary>
    Private Sub LoadTransactionAccount_THREADED()
        Dim bw As New System.ComponentModel.BackgroundWorker
        bwLoadTransactions = bw
        bwLoadTransactions.RunWorkerAsync()

        fStatus = New Common_Objects.frmStatus("Loading Transactions.", True, False, False)
        fStatus.ShowDialog()
        fStatus.Dispose()
        bw.Dispose()
        dgMain.ResumeLayout()
        dgMain.Update()
    End Sub

    ''' <summary>
    ''' Creates two tables with the same seven columns, each paired with lists of transactions,
    ''' visibility flags and colours. SwitchDataSource indexes the ARTS lists by grid row handle, so
    ''' each list must stay in the same row order as its table. Calling this throws away everything
    ''' both sets held before.
    ''' </summary>
    Private Sub BuildDataSource()

        mHiddenRowsSource = New DataTable
        mHiddenRowsSource.Columns.Add("Posting Date", GetType(Date))
        mHiddenRowsSource.Columns.Add("Description", GetType(String))
        mHiddenRowsSource.Columns.Add("Transaction Type", GetType(String))
        mHiddenRowsSource.Columns.Add("Reference", GetType(String))
        mHiddenRowsSource.Columns.Add("Amount", GetType(Decimal))
        mHiddenRowsSource.Columns.Add("Open Amount", GetType(Decimal))
        mHiddenRowsSource.Columns.Add("Balance", GetType(Decimal))
        mHiddenARTS = New ArrayList
        mHiddenVisibles = New List(Of Boolean)
        mHiddenCustomColors = New ArrayList

        mAllRowsSource = New DataTable
        mAllRowsSource.Columns.Add("Posting Date", GetType(Date))
        mAllRowsSource.Columns.Add("Description", GetType(String))
        mAllRowsSource.Columns.Add("Transaction Type", GetType(String))
        mAllRowsSource.Columns.Add("Reference", GetType(String))
        mAllRowsSource.Columns.Add("Amount", GetType(Decimal))
        mAllRowsSource.Columns.Add("Open Amount", GetType(Decimal))
        mAllRowsSource.Columns.Add("Balance", GetType(Decimal))
        mAllARTS = New ArrayList
        mAllVisibles = New List(Of Boolean)
        mAllCustomColors = New ArrayList


    End Sub
    ''' <summary>
    ''' Does nothing until SourceDT exists. By the time this runs the toggle has already changed, so
    ''' the current selection is read from the source being left. It is then found by IndexOf in the
    ''' other list: for example, row 3 of the reduced set holding transaction T, with T at index 5
    ''' of the full list, selects row 5.
    ''' </summary>
    Private Sub SwitchDataSource()
        Dim selectedIndex As Integer = -1

        If SourceDT IsNot Nothing Then   ' switching between data sources.

            If tsbShowReversals.Down Then
                If gvmain.SelectedRowsCount > 0 Then
                    Dim t As IMcbTransaction = mHiddenARTS(gvmain.GetSelectedRows()(0))
                    Try
                        selectedIndex = mAllARTS.IndexOf(t)
                    Catch ex As Exception
                        selectedIndex = -1
                    End Try

                End If
                dgMain.DataSource = mAllRowsSource
            Else
                If gvmain.SelectedRowsCount > 0 Then
                    Dim t As IMcbTransaction = mAllARTS(gvmain.GetSelectedRows()(0))
                    Try
                        selectedIndex = mHiddenARTS.IndexOf(t)
                    Catch ex As Exception
                        selectedIndex = -1
                    End Try

                End If
                dgMain.DataSource = mHiddenRowsSource
            End If

            gvmain.RefreshData()
            ' If the transaction is not in the new source, or nothing was selected, the last index
            ' of ARTCollection is used, so a non-empty list always ends with a selected row.
            If selectedIndex = -1 AndAlso ARTCollection.Count > 0 Then
                selectedIndex = Me.ARTCollection.Count - 1
            End If
            If selectedIndex > -1 Then
                gvmain.SelectRow(selectedIndex)
                gvmain.FocusedRowHandle = selectedIndex
                gvmain.MakeRowVisible(selectedIndex)

                ' Invalidate followed by Update makes both side panels repaint at once for the new
                ' selection, rather than on a later paint message.
                pnlLeft.Invalidate()
                pnlRight.Invalidate()
                pnlLeft.Update()
                pnlRight.Update()
            End If


        End If

    End Sub

End Class
