' Lets the user enter journal-entry lines for many clients in one grid, then posts them as
' separate batches, one per client. The constructor loads the active clients. Each time a row is
' added, the new row's client name and code drop-downs are refilled from that list in the same
' order, so a drop-down position doubles as an index into the list. Account and cost-center lists
' are fetched per client on first use, cached on the client object, and copied into a row's
' drop-downs when a client is picked or the account cell is entered. On save, rows become ledger
' entries grouped per client, and each group is checked for equal debit and credit totals and
' posted under its own transaction token; rows of groups that post fully are removed from the
' grid.
Imports Caliber.Data
Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Caliber.Core

Public Class frmMultiJEs
    ''' <summary>
    ''' Active clients in load order. The client and code drop-downs of each row are filled in this
    ''' same order, so CellEndEdit maps a drop-down item position straight to an entry here.
    ''' </summary>
    Private mARClientObjects As List(Of ClientObject)
    ''' <summary>
    ''' Client ID last chosen in the client or code column by CellEndEdit; it stays 0 until then,
    ''' and CellEnter uses it to prefill the new row when auto-fill is on.
    ''' </summary>
    Private mCurClientID As Integer = 0
    ''' <summary>
    ''' Set while CellEndEdit writes the linked cells, so the sync logic does not run again for
    ''' those writes.
    ''' </summary>
    Private mbLoading As Boolean = False
    ''' <summary>
    ''' Per-client groups built fresh on each save through GetClientGLBucket.
    ''' </summary>
    Private mARBuckets As ArrayList
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Clients must be loaded before LoadManualRow, which does nothing while the client list is
        ' Nothing.
        LoadClients()
        ' This keeps an empty new row at the bottom of the grid, and LoadManualRow fills that last
        ' row's drop-downs, so the setting must be on before the call below.
        dgMain.AllowUserToAddRows = True
        dtpPostingDate.Value = Date.Today
        LoadManualRow()
    End Sub
    Private Sub LoadClients()
        ' Each routine here records entry, any fault (before rethrowing) and the elapsed
        ' milliseconds through the method timer logger, all under the same screen label.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Enter Journal Entry Batch", False)

        Dim timer = Stopwatch.StartNew()

        Try

            Dim ds As New DataSet
            Dim ermsg As String = ""
            Dim sSQL As String = ""

            ' The list is replaced rather than appended to, so a reload cannot leave duplicates;
            ' rows with the Inactive flag set are left out below.
            mARClientObjects = New List(Of ClientObject)

            sSQL = "EXEC LoadAllClients"

            Globals.DT.SelectFill(sSQL, "C", ds, ermsg)

            For Each dr As DataRow In ds.Tables("C").Rows
                Dim arco As New ClientObject(dr)

                If Not AlmeVo.xNullFunctions.bNull(dr("Inactive")) Then mARClientObjects.Add(arco)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub
    ''' <summary>
    ''' One client row plus its account and cost-center lists, which are not read from the database
    ''' until first asked for.
    ''' </summary>
    Private Class ClientObject
        Private mClientID As Integer = 0
        Private mClientName As String = ""
        Private mClientCode As String = ""
        Private mARAccounts As ArrayList
        Private mARCostCenters As ArrayList
        Public Sub New(ByVal dr As DataRow)
            mClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"))
            mClientName = AlmeVo.xNullFunctions.sNull(dr("ClientName"))
            mClientCode = AlmeVo.xNullFunctions.sNull(dr("ClientCode"))
        End Sub
        Public ReadOnly Property ClientID As Integer
            Get
                Return mClientID
            End Get
        End Property
        Public ReadOnly Property ClientName As String
            Get
                Return mClientName
            End Get
        End Property
        Public ReadOnly Property ClientCode As String
            Get
                Return mClientCode
            End Get
        End Property
        ''' <summary>
        ''' Loads on first read. If the load fails, the field stays Nothing, so the caller receives
        ''' Nothing and the next read tries the load again.
        ''' </summary>
        Public ReadOnly Property GLAccounts As ArrayList
            Get
                If mARAccounts Is Nothing Then
                    LoadGLAccounts()
                End If
                Return mARAccounts
            End Get
        End Property
        ''' <summary>
        ''' Same lazy pattern as GLAccounts, returning Nothing after a failed load.
        ''' </summary>
        Public ReadOnly Property CostCenters As ArrayList
            Get
                If mARCostCenters Is Nothing Then
                    LoadCostCenters()
                End If
                Return mARCostCenters
            End Get
        End Property
        Public Function LoadGLAccounts() As Boolean
            Try
                Dim ds As New DataSet
                Dim ermsg As String = ""

                Dim sSQL As String = ""
                sSQL = "EXEC LoadChartOfAccountsShortJE " & AlmeVo.xNullFunctions.iNull(mClientID, 1)
                ' A failed query returns False before the list is created, leaving mARAccounts as
                ' Nothing.
                If Not Globals.DT.SelectFill(sSQL, "GL", ds, ermsg) Then
                    Return False
                End If

                mARAccounts = New ArrayList

                For Each dr As DataRow In ds.Tables("GL").Rows
                    ' The display text joins number and name with a dash only when both are
                    ' present: 4000 and Sales give "4000 - Sales", while 4000 with no name gives
                    ' "4000". The item value is the account ID that save later posts.
                    Dim oBHK As New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("AccountNumber")) & IIf(AlmeVo.xNullFunctions.sNull(dr("AccountNumber")) = "" Or AlmeVo.xNullFunctions.sNull(dr("AccountName")) = "", "", " - ") & AlmeVo.xNullFunctions.sNull(dr("AccountName")), AlmeVo.xNullFunctions.iNull(dr("AccountID")))
                    ' The bank-link flag is carried in Tag, and inactive accounts are skipped so
                    ' they never reach a drop-down.
                    oBHK.Tag = AlmeVo.xNullFunctions.bNull(dr("IsBankLink"))
                    If Not AlmeVo.xNullFunctions.bNull(dr("Inactive")) Then
                        mARAccounts.Add(oBHK)
                    End If
                Next
            Catch ex As Exception
                ' Set to Nothing rather than left as a partial list, so the property getter
                ' retries the load.
                mARAccounts = Nothing
                Return False
            End Try

            Return True
        End Function
        Public Function LoadCostCenters() As Boolean
            Try
                Dim ds As New DataSet
                Dim ermsg As String = ""

                Dim sSQL As String = ""
                sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1)
                Globals.DT.SelectFill(sSQL, "CC", ds, ermsg)

                mARCostCenters = New ArrayList

                For Each dr As DataRow In ds.Tables("CC").Rows
                    ' Built like the account items, with number and name joined by a dash only
                    ' when both exist and the cost-center ID as the value; no inactive filter is
                    ' applied here.
                    Dim oBHK As New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("CostCenterNumber")) & IIf(AlmeVo.xNullFunctions.sNull(dr("CostCenterNumber")) = "" Or AlmeVo.xNullFunctions.sNull(dr("CostCenterName")) = "", "", " - ") & AlmeVo.xNullFunctions.sNull(dr("CostCenterName")), AlmeVo.xNullFunctions.iNull(dr("CostCenterID")))
                    mARCostCenters.Add(oBHK)
                Next
            Catch ex As Exception
                mARCostCenters = Nothing
                Return False
            End Try

            Return True
        End Function
    End Class
    Private Class ClientAccount

    End Class
    ''' <summary>
    ''' Collects one client's ledger entries for a single save, together with the grid rows they
    ''' came from, so a successful post can remove exactly those rows.
    ''' </summary>
    Private Class GLBucket
        Private mClientID As Integer = 0
        Private mClientName As String = ""
        Private mGLES As ArrayList
        Private mDGVRS As ArrayList
        ''' <summary>
        ''' Starts True. Save sets it False when Verify fails, and only valid buckets are posted.
        ''' </summary>
        Private mIsValid As Boolean = True
        Public Sub New(ByVal iclientid As Integer, ByVal clientname As String)
            mClientID = iclientid
            mClientName = clientname
        End Sub
        ''' <summary>
        ''' Sums amounts by their Debit flag and requires exact Decimal equality: debits of 100 and
        ''' 40 against a credit of 140 pass, while a debit of 100 against a credit of 60 fails and
        ''' fills ermsg with the client's name. A bucket only exists once an entry has been added
        ''' through GLES, so mGLES is set whenever this runs.
        ''' </summary>
        Public Function Verify(ByRef ermsg As String) As Boolean
            Dim totaldebits As Decimal = 0
            Dim totalcredits As Decimal = 0
            For Each gle As CaliberData.GeneralLedgerEntry In mGLES
                If gle.Debit Then
                    totaldebits = totaldebits + gle.Amount
                Else
                    totalcredits = totalcredits + gle.Amount
                End If
            Next
            If totaldebits <> totalcredits Then
                ermsg = "The Journal Entries for client: " & mClientName & " are unbalanced, those entries will not be posted."
                Return False
            Else
                Return True
            End If
        End Function
        Property ClientID As Integer
            Get
                ClientID = mClientID
            End Get
            Set(ByVal value As Integer)
                mClientID = value
            End Set
        End Property
        ''' <summary>
        ''' Created on first read so callers can Add without a null check; DGVRS below follows the
        ''' same pattern.
        ''' </summary>
        Property GLES As ArrayList
            Get
                If mGLES Is Nothing Then
                    mGLES = New ArrayList
                End If
                GLES = mGLES
            End Get
            Set(ByVal value As ArrayList)
                mGLES = value
            End Set
        End Property
        ''' <summary>
        ''' Holds the DataGridViewRow objects in the same order as GLES; save removes them from the
        ''' grid after a successful post.
        ''' </summary>
        Property DGVRS As ArrayList
            Get
                If mDGVRS Is Nothing Then
                    mDGVRS = New ArrayList
                End If
                DGVRS = mDGVRS
            End Get
            Set(ByVal value As ArrayList)
                mDGVRS = value
            End Set
        End Property
        Property IsValid() As Boolean
            Get
                IsValid = mIsValid
            End Get
            Set(ByVal value As Boolean)
                mIsValid = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Prepares the grid's last row, which is the empty new row, for entry: it fills the client
    ''' name and code drop-downs in client-list order and carries the previous row's description
    ''' down. Runs from the constructor and after each row is added.
    ''' </summary>
    Private Sub LoadManualRow()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "GL.Enter Journal Entry Batch", False)

        Dim timer = Stopwatch.StartNew()

        Try
            If mARClientObjects IsNot Nothing Then
                Dim dgvr As DataGridViewRow = dgMain.Rows(dgMain.Rows.Count - 1)
                Dim dgvc As DataGridViewComboBoxCell = dgvr.Cells(colClient.Index)
                Dim dgvc2 As DataGridViewComboBoxCell = dgvr.Cells(colCode.Index)
                ' An empty client list triggers a fresh load before the drop-downs are filled.
                If mARClientObjects.Count = 0 Then
                    LoadClients()
                End If

                dgvc.Items.Clear()
                dgvc2.Items.Clear()
                For Each co As ClientObject In mARClientObjects
                    dgvc.Items.Add(co.ClientName)
                    dgvc2.Items.Add(co.ClientCode)
                Next
                Dim dgvr_Last As DataGridViewRow = Nothing
                Try
                    ' With only the new row present there is no previous row. Otherwise the row
                    ' just above is the latest entered line, and a non-empty description from it
                    ' is copied so a run of lines can share one note.
                    If dgMain.Rows.Count > 1 Then dgvr_Last = dgMain.Rows(dgMain.Rows.Count - 2)
                Catch ex As Exception

                End Try
                If dgvr_Last IsNot Nothing AndAlso AlmeVo.xNullFunctions.sNull(dgvr_Last.Cells(colDescription.Index).Value) <> "" Then
                    dgvr.Cells(colDescription.Index).Value = dgvr_Last.Cells(colDescription.Index).Value
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    ''' <summary>
    ''' Handles two cases. Entering the client or code column can prefill the new row as the
    ''' balancing half of a pair, and entering the expense account column of a row whose account
    ''' drop-down is still empty loads that row's client lists on demand.
    ''' </summary>
    Private Sub dgMain_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEnter
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            If e.ColumnIndex = colClient.Index Or e.ColumnIndex = colCode.Index And mCurClientID <> 0 Then
                ' Rows.Count includes the new row, so an even count means an odd number of lines
                ' have been entered: for example, one entered line plus the new row gives 2.
                ' Auto-fill also requires the checkbox and an empty account drop-down in the
                ' entered cell's row.
                If (dgMain.Rows.Count Mod 2 = 0 And chkAutoFill.Checked AndAlso CType(dgMain.Rows(e.RowIndex).Cells(colExpenseGLAccount.Index), DataGridViewComboBoxCell).Items.Count = 0) Then
                    Dim co As ClientObject = Nothing
                    ' Finds the client last picked in CellEndEdit by its ID.
                    For Each ico As ClientObject In mARClientObjects
                        If mCurClientID = ico.ClientID Then
                            co = ico
                            Exit For
                        End If
                    Next
                    If co IsNot Nothing Then
                        If dgMain.Rows.Count Mod 2 = 0 Then
                            ' The new row gets the same client name and code, and the row above it
                            ' is given that client's account and cost-center lists.
                            dgMain.Rows(dgMain.Rows.Count - 1).Cells(colClient.Index).Value = co.ClientName
                            dgMain.Rows(dgMain.Rows.Count - 1).Cells(colCode.Index).Value = co.ClientCode
                            LoadClientBasedCombos(dgMain.Rows.Count - 2, mARClientObjects.IndexOf(co))

                            Dim dgvr As DataGridViewRow = dgMain.Rows(dgMain.Rows.Count - 2)
                            Dim dgvr_Manual As DataGridViewRow = dgMain.Rows(dgMain.Rows.Count - 1)
                            ' The amount is mirrored to the opposite side so the pair balances: a
                            ' debit of 250 above becomes a credit of 250 in the new row, and a
                            ' credit becomes a debit. Description and cost center are copied
                            ' unchanged.
                            If AlmeVo.xNullFunctions.sNull(dgvr.Cells(colDebit.Index).Value) <> "" Then
                                dgvr_Manual.Cells(colCredit.Index).Value = dgvr.Cells(colDebit.Index).Value
                            ElseIf AlmeVo.xNullFunctions.sNull(dgvr.Cells(colCredit.Index).Value) <> "" Then
                                dgvr_Manual.Cells(colDebit.Index).Value = dgvr.Cells(colCredit.Index).Value
                            End If
                            'Journal Entry Notes / Description
                            If AlmeVo.xNullFunctions.sNull(dgvr.Cells(colDescription.Index).Value) <> "" Then
                                dgvr_Manual.Cells(colDescription.Index).Value = dgvr.Cells(colDescription.Index).Value
                            End If
                            'Cost Center
                            If AlmeVo.xNullFunctions.sNull(dgvr.Cells(colCostCenter.Index).Value) <> "" Then
                                dgvr_Manual.Cells(colCostCenter.Index).Value = dgvr.Cells(colCostCenter.Index).Value
                            End If
                        End If
                    End If
                End If
            ElseIf e.ColumnIndex = colExpenseGLAccount.Index _
                AndAlso CType(dgMain.Rows(e.RowIndex).Cells(colExpenseGLAccount.Index), DataGridViewComboBoxCell).Items.Count = 0 _
                Then
                Dim co As ClientObject = Nothing
                Dim key As Integer = 0
                ' Here the client is found by the name shown in the row rather than by
                ' mCurClientID, so each row loads its own client's lists.
                For Each ico As ClientObject In mARClientObjects
                    If ico.ClientName = dgMain.Rows(e.RowIndex).Cells(colClient.Index).Value Then
                        co = ico
                        Exit For
                    End If
                Next
                If co IsNot Nothing Then
                    key = mARClientObjects.IndexOf(co)
                    LoadClientBasedCombos(e.RowIndex, key)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    ''' <summary>
    ''' Handling DataError at all stops the grid from showing its default error dialog for cell
    ''' values it cannot accept; the empty body means those errors are simply dropped.
    ''' </summary>
    Private Sub dgMain_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgMain.DataError
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the client name and code cells of a row in step after an edit, and records the chosen
    ''' client in mCurClientID.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            If Not mbLoading Then
                mbLoading = True
                Dim cClient As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colClient.Index)
                Dim cCode As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colCode.Index)
                Dim cGLACct As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colExpenseGLAccount.Index)
                Dim nIndex As Integer = -1
                Select Case e.ColumnIndex
                    Case colClient.Index
                        ' Item position x equals the index into mARClientObjects because
                        ' LoadManualRow added the names in list order. If nothing matches, nIndex
                        ' stays -1 and LoadClientBasedCombos leaves the row alone.
                        For x As Integer = 0 To cClient.Items.Count - 1
                            If cClient.Items(x).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                mCurClientID = mARClientObjects.Item(x).ClientID
                                dgMain.Rows(e.RowIndex).Cells(colCode.Index).Value = mARClientObjects.Item(x).ClientCode
                                nIndex = x
                                Exit For
                            End If
                        Next
                        LoadClientBasedCombos(e.RowIndex, nIndex)
                    ' Picking by code fills in the name and the current client but does not load
                    ' the account lists; those are filled when the account cell is entered,
                    ' through CellEnter.
                    Case colCode.Index
                        For x As Integer = 0 To cCode.Items.Count - 1
                            If cCode.Items(x).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                mCurClientID = mARClientObjects.Item(x).ClientID
                                dgMain.Rows(e.RowIndex).Cells(colClient.Index).Value = mARClientObjects.Item(x).ClientName
                                nIndex = x
                                Exit For
                            End If
                        Next
                    Case colExpenseGLAccount.Index
                        ' Writes back the matching item's text so the cell holds exactly a
                        ' drop-down entry, which save compares with the client's account display
                        ' strings.
                        For x As Integer = 0 To cGLACct.Items.Count - 1

                            If cGLACct.Items(x).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                dgMain.Rows(e.RowIndex).Cells(colExpenseGLAccount.Index).Value = cGLACct.Items(x).ToString
                                Exit For
                            End If
                        Next
                End Select
                mbLoading = False

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces a row's account and cost-center drop-down items with the client's cached lists,
    ''' where idx is the client's position in mARClientObjects; a negative idx leaves the row
    ''' unchanged. Reading the properties triggers the database load the first time, and a failed
    ''' load leaves that drop-down empty.
    ''' </summary>
    Private Sub LoadClientBasedCombos(ByVal row As Integer, ByVal idx As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {row, idx}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            If idx >= 0 Then
                Dim co As ClientObject = Nothing

                co = mARClientObjects(idx)

                If co IsNot Nothing Then
                    Dim agla As DataGridViewComboBoxCell = dgMain.Rows(row).Cells(colExpenseGLAccount.Index)
                    Dim acc As DataGridViewComboBoxCell = dgMain.Rows(row).Cells(colCostCenter.Index)
                    Dim ota As Common_Objects.ListItem
                    agla.Items.Clear()
                    acc.Items.Clear()
                    Dim accts As ArrayList = co.GLAccounts
                    If accts IsNot Nothing Then
                        For Each ota In accts
                            ' Save recovers account and cost-center IDs by comparing the row's
                            ' cell text with these client list items, so the text put into the
                            ' drop-downs must match the items' display strings.
                            agla.Items.Add(ota.ToString)
                        Next
                    End If
                    Dim ccs As ArrayList = co.CostCenters
                    If ccs IsNot Nothing Then
                        For Each ota In ccs
                            acc.Items.Add(ota.Text)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    ''' <summary>
    ''' Each added row, including the new row the grid creates after one is committed, gets its
    ''' drop-downs filled through LoadManualRow.
    ''' </summary>
    Private Sub dgMain_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgMain.RowsAdded
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            LoadManualRow()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub
    ''' <summary>
    ''' Turns each grid row into a ledger entry, groups the entries per client and posts each
    ''' balanced group as its own transaction. Rows without a client, account or non-zero amount are
    ''' skipped and stay in the grid, as do rows of groups that are unbalanced or fail to post.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, True)

        Dim timer = Stopwatch.StartNew()

        Try
            ' The posting date keeps only the picker's calendar date, with the time set to
            ' midnight.
            Dim effdate As New Date(dtpPostingDate.Value.Year, dtpPostingDate.Value.Month, dtpPostingDate.Value.Day, 0, 0, 0)
            Dim ermsg As String
            ' Rebuilt on every save so groups from an earlier attempt do not carry over.
            mARBuckets = New ArrayList
            For Each dgvr As DataGridViewRow In dgMain.Rows
                Dim cid As Integer = 0
                Dim clientname As String = ""
                Dim exglaccountid As Integer = 0
                Dim debitcredit As Integer = 0
                Dim amt As Decimal = 0
                Dim jeNotes As String = ""
                Dim costCenterID As Integer = 0
                'Find Client
                For x As Integer = 0 To mARClientObjects.Count - 1
                    ' The client is matched by the name shown in the row. Within that client, the
                    ' account and cost center are matched by display text to get their IDs, which
                    ' stay 0 when nothing matches.
                    If mARClientObjects(x).ClientName = AlmeVo.xNullFunctions.sNull(dgvr.Cells(colClient.Index).Value) Then
                        cid = mARClientObjects(x).ClientID
                        clientname = mARClientObjects(x).ClientName
                        'Find GL Account Number.
                        For y As Integer = 0 To mARClientObjects(x).GLAccounts.Count - 1
                            If mARClientObjects(x).GLAccounts(y).ToString = AlmeVo.xNullFunctions.sNull(dgvr.Cells(colExpenseGLAccount.Index).Value) Then
                                exglaccountid = CType(CType(mARClientObjects(x).GLAccounts(y), Common_Objects.ListItem).Value, Integer)
                                Exit For
                            End If
                        Next
                        If mARClientObjects(x).CostCenters IsNot Nothing Then
                            For z As Integer = 0 To mARClientObjects(x).CostCenters.Count - 1
                                If mARClientObjects(x).CostCenters(z).ToString = AlmeVo.xNullFunctions.sNull(dgvr.Cells(colCostCenter.Index).Value) Then
                                    costCenterID = CType(CType(mARClientObjects(x).CostCenters(z), Common_Objects.ListItem).Value, Integer)
                                    Exit For
                                End If
                            Next
                        End If
                        Exit For
                    End If
                Next
                ' This check runs per row before anything is posted, so one missing cost center
                ' for a client flagged by ForceCostCenters cancels the whole save.
                If SharedObjects.Globals.CCSettings.ForceCostCenters(cid) And costCenterID = 0 Then
                    MsgBox(clientname & " is specified to use cost centers for all transactions, you must select a cost center for all line items.", vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                jeNotes = AlmeVo.xNullFunctions.sNull(dgvr.Cells(colDescription.Index).Value)

                ' A non-zero debit wins over the credit, and debitcredit 1 means debit. A row with
                ' 0 in both keeps amt at 0 and is skipped below.
                If AlmeVo.xNullFunctions.decNull(dgvr.Cells(colDebit.Index).Value) <> 0 Then
                    debitcredit = 1
                    amt = AlmeVo.xNullFunctions.decNull(dgvr.Cells(colDebit.Index).Value)
                ElseIf AlmeVo.xNullFunctions.decNull(dgvr.Cells(colCredit.Index).Value) <> 0 Then
                    debitcredit = 0
                    amt = AlmeVo.xNullFunctions.decNull(dgvr.Cells(colCredit.Index).Value)
                End If
                If exglaccountid <> 0 And cid <> 0 And amt <> 0 Then
                    Dim gle As CaliberData.GeneralLedgerEntry = New CaliberData.GeneralLedgerEntry
                    gle.AccountID = exglaccountid
                    gle.Amount = amt
                    gle.ClientID = cid
                    gle.CostCenterID = costCenterID
                    gle.Debit = debitcredit = 1
                    gle.Description = jeNotes
                    gle.PostingDate = effdate
                    gle.Source = CaliberData.GeneralLedgerEntry.GLSources.JournalEntry

                    ' Both calls return the same bucket for this client, so the entry and its
                    ' source row stay at matching positions.
                    GetClientGLBucket(cid, clientname).GLES.Add(gle)
                    GetClientGLBucket(cid, clientname).DGVRS.Add(dgvr)
                End If
            Next
            'check entries here
            ermsg = ""
            ' An unbalanced client is reported and marked invalid, while the other clients still
            ' go on to post.
            For Each glb As GLBucket In mARBuckets
                If Not glb.Verify(ermsg) Then
                    MsgBox(ermsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    glb.IsValid = False
                End If
            Next


            ' Each valid bucket gets its own confirmation token from the database, stamped on all
            ' of its entries as TransactionID. The entries are then posted and the token
            ' finalized, and only when every step succeeds are the bucket's rows removed from the
            ' grid.
            For Each glb As GLBucket In mARBuckets
                If glb.IsValid Then
                    Dim g As Boolean = True
                    Dim tid As Integer = 0
                    Dim sSQL As String = ""
                    sSQL = "EXEC GetTransactionConfirmationToken"
                    ' If no token comes back, g turns False: AndAlso then skips posting, and the
                    ' ElseIf does not show the message a second time.
                    If Not Globals.DT.SelectScalarInteger(sSQL, tid, ermsg) Then
                        MsgBox(ermsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        g = False
                    End If
                    For Each gle As CaliberData.GeneralLedgerEntry In glb.GLES
                        gle.TransactionID = tid
                    Next


                    If g AndAlso Globals.DT.PostGLEntries(glb.GLES, ermsg) Then
                        sSQL = "EXEC FinalizeTransactionConfirmation " & AlmeVo.xNullFunctions.iNull(tid, 1)
                        If Not Globals.DT.ExecuteSQL(sSQL, ermsg, Nothing) Then
                            g = False
                            MsgBox(ermsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        End If
                    ElseIf g Then
                        g = False
                        MsgBox(ermsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    End If
                    If g Then
                        'post success remove these from main grid.
                        For Each dgvr As DataGridViewRow In glb.DGVRS
                            ' Removal happens per bucket right after its post, so a later bucket
                            ' that fails keeps its own rows in the grid for correction.
                            dgMain.Rows.Remove(dgvr)
                        Next
                    End If
                End If
            Next
            Exit Sub


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the bucket for a client ID, creating and storing it on the first request; the name
    ''' is used only when creating. Lookup is a linear scan over the existing buckets.
    ''' </summary>
    Private Function GetClientGLBucket(ByVal clientid As Integer, ByVal clientname As String) As GLBucket
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {clientid, clientname}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            If mARBuckets Is Nothing Then mARBuckets = New ArrayList
            Dim glb As GLBucket = Nothing
            For Each tglb As GLBucket In mARBuckets
                If tglb.ClientID = clientid Then
                    glb = tglb
                    Exit For
                End If
            Next
            If glb Is Nothing Then
                glb = New GLBucket(clientid, clientname)
                mARBuckets.Add(glb)
            End If
            Return glb
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Function

    Private Sub frmMultiJEs_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            ' Paints the gradient background across the whole client area on every repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    Private Sub RemoveEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RemoveEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            ' The inner Catch swallows any error from removing a row, such as trying to remove the
            ' uncommitted new row, so those errors never reach the fault logging.
            Try
                If dgMain.SelectedCells.Count > 0 Then
                    If MsgBox("Are you sure you want to remove this GL Entry?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Deletion") = MsgBoxResult.Yes Then
                        ' Only the row of the first selected cell is removed, even when cells in
                        ' several rows are selected.
                        dgMain.Rows.RemoveAt(dgMain.SelectedCells(0).RowIndex)
                    End If
                End If
            Catch
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

    Private Sub ClearAllEntriesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearAllEntriesToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Enter Journal Entry Batch", New Object() {sender, e}, False)

        Dim timer = Stopwatch.StartNew()

        Try
            ' Removes every row after confirmation, without posting anything.
            If MsgBox("Are you sure you want to remove all GL Entries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Deletion") = MsgBoxResult.Yes Then
                dgMain.Rows.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Enter Journal Entry Batch")
        End Try
    End Sub

End Class
