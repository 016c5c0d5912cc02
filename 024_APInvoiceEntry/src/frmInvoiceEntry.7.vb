' Handles client selection on the invoice entry form, builds the table behind the line-item grid,
' and creates lookup editors for grid columns. SelectClientChanged cancels any pending
' client-change workers, reloads the payment GL accounts for the chosen client into
' cboBankGLAccounts, picks a default, then starts a new BackgroundWorker that runs
' SelectClientThreaded. BuildLineItemSource creates mLISource with a "Master" table bound to
' dgILIS. ResetDataSource rebinds that table and ClearLISource empties it, while
' BuildRepositoryLookupItem may add GLAccounts or CostCenters tables to the same DataSet.
' LineItemTag links each grid row to an InvoiceLineItem kept in the row's Tag column.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient
Imports DevExpress.Data.Filtering
Imports CommonObjects.LeadContainer
Imports ControlsLib
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports ControlsLib.DateControls
Imports DevExpress.Utils.Menu
Imports CaliberData.DBOextensions
Imports Serilog
Imports Caliber.AP.BLL
Imports System.Linq
Imports Common_Objects.ListItem
Imports DevExpress.XtraGrid.Columns
Imports System.ComponentModel
Imports System.Reflection
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Reacts to a new selection in cboClients or cboCodes; sender decides which lookup supplies
    ''' the client. Any sender other than cboClients falls back to cboCodes.
    ''' </summary>
    Private Sub SelectClientChanged(ByVal sender As Object)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender}, False) 'MethodTimeLogger generated code
        Dim myStopwatch = Stopwatch.StartNew() 'MethodTimeLogger generated code

        Try
            Try

                ' While bSelecting is True the change is ignored entirely: no account reload
                ' happens and no worker is started.
                If bSelecting Then

                Else

                    ' Cleared here, before the new worker is started at the end of this branch.
                    mThreadComplete = False

                    ' Workers are gathered into a separate list first because removing items from
                    ' arBWLs inside its own For Each would throw InvalidOperationException.
                    ' Handlers are detached before CancelAsync, so an older worker that still
                    ' finishes cannot raise SelectClientThreadedComplete for the newer selection.
                    ' CancelAsync only requests cancellation; DoWork has to check
                    ' CancellationPending itself.
                    Dim arRemoveBWLs As New ArrayList
                    For Each bw As BackgroundWorker In arBWLs
                        If Not bw Is Nothing Then
                            RemoveHandler bw.DoWork, AddressOf SelectClientThreaded
                            RemoveHandler bw.RunWorkerCompleted, AddressOf SelectClientThreadedComplete
                            bw.CancelAsync()
                            arRemoveBWLs.Add(bw)
                        End If
                    Next
                    For Each bw As BackgroundWorker In arRemoveBWLs
                        arBWLs.Remove(bw)
                    Next

                    ' Connection details and the current user are copied into form fields on the
                    ' UI thread before the worker is started.
                    cnSTRING = Globals.DT.ConnectionString
                    wsURL = Globals.DT.URL
                    cnType = Globals.DT.ConnectionType
                    uusr = SharedObjects.Globals.gUsr

                    usrRefID = SharedObjects.Globals.gUsr.RefID
                    usrAllCostCenters = SharedObjects.Globals.gUsr.AllCostCenters
                    usrVendorRoleProperty = SharedObjects.Globals.gUsr.CheckRoleProperty("Vendors", False)

                    ' The bank account list and the line-item grid are emptied and disabled while
                    ' the client change is in progress.
                    cboBankGLAccounts.Items.Clear()
                    cboBankGLAccounts.SelectedItem = Nothing
                    cboBankGLAccounts.Enabled = False

                    dgILIS.Enabled = False

                    ' Incremented after each guarded block, so a logged number tells which block
                    ' failed: 11000 for the client and account load, 11001 for clearing the text,
                    ' 11002 for filling the bank list.
                    Dim LogItemNumber As Integer = 11000
                    Dim selBank As Common_Objects.ListItem = Nothing
                    Dim ds As New DataSet
                    Dim strError As String = ""

                    Dim theGrid As InvoiceEntryGridLookup = Nothing
                    Try
                        Dim usql As String = ""
                        Dim selClient As InvoiceClient = Nothing

                        Try
                            If sender Is cboClients Then
                                theGrid = cboClients
                            Else
                                theGrid = cboCodes
                            End If
                            selClient = theGrid.SelectedItem
                            ' With no selection, curClientID and mCurClientIsRental keep the
                            ' values from the previous client.
                            If selClient IsNot Nothing Then
                                curClientID = selClient.ClientID
                                mCurClientIsRental = selClient.IsRentalClient
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & LogItemNumber.ToString & " - " & ex.Message & vbNewLine & ex.StackTrace, ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
                        End Try


                        cboBankGLAccounts.Items.Clear()

                        ' ClientID stays 0 when no client is selected; the procedure's result set
                        ' is loaded into table "G" of ds.
                        Dim ClientID As Integer = 0
                        If Not selClient Is Nothing Then ClientID = selClient.ClientID

                        usql = "EXEC [LoadInvoicePaymentGLAccountsAI] " & iNull(ClientID, 1, True) & ", 1"


                        ' On a load failure the user is warned and the method exits, so the bank
                        ' list stays empty and disabled and no worker is started. The Finally at
                        ' 183 still runs, so the timing is logged.
                        If Not Globals.DT.SelectFill(usql, "G", ds, strError) Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Payment Accounts Failed to Load." & vbNewLine & strError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' And, unlike AndAlso, evaluates both sides. The approval checkboxes are
                        ' disabled only when a client is selected and mCurClientIsRental equals 4.
                        Dim UseAppropriateApprovalType As Boolean = selClient IsNot Nothing And mCurClientIsRental = 4
                        chkAPApproved.Enabled = Not UseAppropriateApprovalType
                        chkBoardApproved.Enabled = Not UseAppropriateApprovalType
                        chkMgrApproved.Enabled = Not UseAppropriateApprovalType

                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & LogItemNumber.ToString & " - " & ex.Message & vbNewLine & ex.StackTrace, ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End Try
                    LogItemNumber += 1

                    Try
                        cboBankGLAccounts.Text = ""
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & LogItemNumber.ToString & " - " & ex.Message & vbNewLine & ex.StackTrace, ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End Try
                    LogItemNumber += 1


                    ' Rebuilt in step with the combo items; both hold the same ListItem objects.
                    mBankGlAccountList.Clear()
                    '
                    ' Default Bank GL Account
                    '
                    Try
                        ' Rows whose BankID is 0 or less are skipped. If table "G" was never
                        ' filled, Tables("G") is Nothing and the loop throws, which is caught
                        ' below and logged as 11002.
                        For Each dRow As DataRow In ds.Tables("G").Rows
                            If iNull(dRow("BankID"), 0, True) > 0 Then
                                Dim BankItem As New Common_Objects.ListItem()
                                BankItem.Text = sNull(dRow("AccountDisplayName"), 0, True)
                                BankItem.Value = iNull(dRow("AccountID"), 0, True)
                                BankItem.Tag = iNull(dRow("ClientID"), 0, True)
                                BankItem.Tag2 = iNull(dRow("UseAdvancedIntegration"), 0, True)

                                ' Inactive accounts are flagged but still added and can still
                                ' become the selected default.
                                BankItem.IsInactive = CBool(bNull(dRow("Inactive"), 0, True))
                                mBankGlAccountList.Add(BankItem)
                                cboBankGLAccounts.Items.Add(BankItem)
                                If Not theGrid Is Nothing AndAlso theGrid.SelectedItem IsNot Nothing Then
                                    Dim SelectedClientID As Integer = 0
                                    Dim selectedGridClient As InvoiceClient = theGrid.SelectedItem
                                    ' The preferred account is the client's
                                    ' DefaultPaymentGLAccountID when it is nonzero, otherwise
                                    ' LastPaymentGLAccountID1. Example: default 0 and last 57
                                    ' selects the row whose AccountID is 57. If several rows share
                                    ' that AccountID, the last one wins. SelectedClientID holds an
                                    ' account ID, not a client ID.
                                    If selectedGridClient.DefaultPaymentGLAccountID <> 0 Then
                                        SelectedClientID = selectedGridClient.DefaultPaymentGLAccountID
                                    Else
                                        SelectedClientID = selectedGridClient.LastPaymentGLAccountID1
                                    End If
                                    If BankItem.Value = SelectedClientID Then selBank = BankItem

                                End If

                            End If
                        Next
                        'Try to set the Selected Bank to the Default for the Client but if we can't find it set it to the first bank account
                        If Not selBank Is Nothing Then
                            cboBankGLAccounts.SelectedItem = selBank
                        ElseIf cboBankGLAccounts.Items.Count > 0 Then
                            cboBankGLAccounts.SelectedItem = cboBankGLAccounts.Items(0)
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & LogItemNumber.ToString & " - " & ex.Message & vbNewLine & ex.StackTrace, ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
                    End Try

                    ' Reached even when filling the bank list failed. The worker receives sender
                    ' as its argument and is registered in arBWLs, so the next selection change
                    ' can detach and cancel it.
                    bwChangeClient = New BackgroundWorker
                    AddHandler bwChangeClient.DoWork, AddressOf SelectClientThreaded
                    AddHandler bwChangeClient.RunWorkerCompleted, AddressOf SelectClientThreadedComplete
                    bwChangeClient.WorkerSupportsCancellation = True
                    bwChangeClient.RunWorkerAsync(sender)
                    arBWLs.Add(bwChangeClient)

                End If

            Catch ex As Exception
                ' Errors are logged and swallowed here, so the caller and the Fault handler below
                ' never see them.
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex) 'MethodTimeLogger generated code
            Throw
        Finally
            myStopwatch.Stop() 'MethodTimeLogger generated code
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry") 'MethodTimeLogger generated code
        End Try
    End Sub

    ''' <summary>
    ''' Assigns a fresh DataSet to mLISource, discarding any GLAccounts or CostCenters tables that
    ''' BuildRepositoryLookupItem added earlier. Those lookups must therefore be built after this
    ''' method if their tables are to remain in mLISource.
    ''' </summary>
    Private Sub BuildLineItemSource()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False) 'MethodTimeLogger generated code
        Dim myStopwatch = Stopwatch.StartNew() 'MethodTimeLogger generated code

        Try

            mLISource = New DataSet
            Dim dtM As New DataTable("Master")

            dtM.Columns.Add("Code", GetType(String))

            dtM.Columns.Add("Description", GetType(String))
            dtM.Columns.Add("Long Description", GetType(String))

            dtM.Columns.Add("Expense GL Account", GetType(String))

            dtM.Columns.Add("Amount", GetType(Decimal))
            dtM.Columns.Add("Cost Center", GetType(String))

            dtM.Columns.Add("Quantity", GetType(Decimal))
            dtM.Columns.Add("Unit of Measure", GetType(String))
            dtM.Columns.Add("Unit Price", GetType(Decimal))

            dtM.Columns.Add("1099 Item", GetType(Boolean))
            ' Defaults to True, matching the Is1099Item = True that LineItemTag sets on newly
            ' created line items.
            dtM.Columns("1099 Item").DefaultValue = True

            dtM.Columns.Add("Adjustment", GetType(Decimal))

            dtM.Columns.Add("Work Order #", GetType(String))
            dtM.Columns.Add("Posting Date", GetType(Date))

            dtM.Columns.Add("Vendor Credit", GetType(Boolean))
            dtM.Columns("Vendor Credit").DefaultValue = False

            dtM.Columns.Add("Rental Address", GetType(String))
            dtM.Columns.Add("Posting Code", GetType(String))

            ' Holds each row's InvoiceLineItem object; see LineItemTag.
            dtM.Columns.Add("Tag", GetType(Object))

            ' The default value is PictureEdit1's image encoded as BMP bytes, so every new row
            ' shows that image. If PictureEdit1.Image is Nothing, Save throws and the whole method
            ' faults.
            dtM.Columns.Add("Search", GetType(Byte()))
            With dtM.Columns("Search")
                Dim ms As New System.IO.MemoryStream
                PictureEdit1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                .DefaultValue = ms.ToArray()
            End With
            ' Only these five columns are shown. Tag is also hidden from the customization form,
            ' while other unlisted columns are hidden but can still be re-enabled there. Search is
            ' left with its default visibility.
            Dim visibleCols = New ArrayList
            visibleCols.Add("Description")
            visibleCols.Add("Expense GL Account")
            visibleCols.Add("Amount")
            visibleCols.Add("1099 Item")
            visibleCols.Add("Vendor Credit")

            ' Seeds one blank row so the grid opens with a line ready to edit.
            Dim DefaultRow = dtM.NewRow
            DefaultRow("Description") = ""
            dtM.Rows.Add(DefaultRow)
            mLISource.Tables.Add(dtM)
            dgILIS.DataSource = dtM
            dgILIS.DisableSorting()

            'Set the Column Properties
            dgILIS.manualLoading = True
            For Each col As Columns.GridColumn In gvILIS.Columns
                If col.FieldName = "Amount" Then
                    col.DisplayFormat.FormatType = FormatType.Numeric
                    ' "c2" shows currency with two decimals; for example, 1234.5 appears as
                    ' $1,234.50 under an en-US culture.
                    col.DisplayFormat.FormatString = "c2"
                ElseIf col.FieldName = "Tag" Then
                    col.Visible = False
                    col.OptionsColumn.ShowInCustomizationForm = False
                ElseIf col.FieldName = "Search" Then
                    col.Name = col.Name

                ElseIf Not visibleCols.Contains(col.FieldName) Then
                    col.Visible = False
                Else
                    col.Visible = True
                End If
            Next
            FsThemeFix()
            dgILIS.manualLoading = False
            dgILIS.SetProperties()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex) 'MethodTimeLogger generated code
            Throw
        Finally
            myStopwatch.Stop() 'MethodTimeLogger generated code
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry") 'MethodTimeLogger generated code
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds dgILIS to the existing Master table through the thread-safe setter. Does nothing
    ''' when BuildLineItemSource has not run yet.
    ''' </summary>
    Private Sub ResetDataSource()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False) 'MethodTimeLogger generated code
        Dim myStopwatch = Stopwatch.StartNew() 'MethodTimeLogger generated code

        Try

            If Not mLISource Is Nothing Then
                SetDGDataSourceThreadSafe(dgILIS, mLISource.Tables("Master"))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex) 'MethodTimeLogger generated code
            Throw
        Finally
            myStopwatch.Stop() 'MethodTimeLogger generated code
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry") 'MethodTimeLogger generated code
        End Try

    End Sub

    ''' <summary>
    ''' Removes every row, including the seeded blank row, but keeps the columns and their defaults.
    ''' Line items already added to curInvoice.LineItems are not touched.
    ''' </summary>
    Private Sub ClearLISource()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False) 'MethodTimeLogger generated code
        Dim myStopwatch = Stopwatch.StartNew() 'MethodTimeLogger generated code

        Try

            If Not mLISource Is Nothing AndAlso Not mLISource.Tables("Master") Is Nothing Then
                mLISource.Tables("Master").Rows.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex) 'MethodTimeLogger generated code
            Throw
        Finally
            myStopwatch.Stop() 'MethodTimeLogger generated code
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry") 'MethodTimeLogger generated code
        End Try

    End Sub

    ''' <summary>
    ''' The getter returns the row's InvoiceLineItem, creating one when Tag holds anything else,
    ''' such as DBNull on a new row. The new item is marked NewObject, set as a 1099 item, stored in
    ''' Tag and appended to curInvoice.LineItems, so the first read on an untagged row adds an item
    ''' to the invoice. Errors, such as an invalid RowIndex, are logged and Nothing is returned.
    ''' </summary>
    Private Property LineItemTag(ByVal RowIndex As Integer) As APClasses.InvoiceLineItem
        Get
            Dim retval As APClasses.InvoiceLineItem = Nothing
            Try

                Dim O As Object = gvILIS.GetRow(RowIndex)("Tag")
                If TypeOf O Is APClasses.InvoiceLineItem Then
                    retval = O
                Else
                    gvILIS.GetRow(RowIndex)("Tag") = Nothing
                    retval = New APClasses.InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    retval.State = ObjectStates.NewObject
                    retval.Is1099Item = True
                    gvILIS.GetRow(RowIndex)("Tag") = retval
                    curInvoice.LineItems.Add(retval)
                End If

            Catch ex As Exception
                _logger.ForContext("PropertyName", "LineItemTag").Error(ex, ex.Message)
            End Try
            Return retval
        End Get
        Set(ByVal value As APClasses.InvoiceLineItem)
            Try
                ' Only the grid cell is updated; curInvoice.LineItems is not changed by the
                ' setter.
                gvILIS.GetRow(RowIndex)("Tag") = value
            Catch ex As Exception
                _logger.ForContext("PropertyName", "LineItemTag").Error(ex, ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Returns a grid lookup editor for a column. With bExpand the ArrayList is bound directly.
    ''' Otherwise its ListItems are copied into a two-column table (colname text, Integer "Value"),
    ''' so valuemember should then be "Value" to match a column. The table is named GLAccounts when
    ''' colname is "General Ledger Account" and CostCenters otherwise.
    ''' </summary>
    Private Function BuildRepositoryLookupItem(ByVal arsource As ArrayList, ByVal displaymember As String, ByVal valuemember As String, ByVal colname As String, ByVal bExpand As Boolean) As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {arsource, displaymember, valuemember, colname, bExpand}, False) 'MethodTimeLogger generated code
        Dim myStopwatch = Stopwatch.StartNew() 'MethodTimeLogger generated code

        Try

            Dim retval As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
            Dim dtSource As New DataTable
            If bExpand Then
                retval.DataSource = arsource
            Else
                dtSource.Columns.Add(colname, GetType(String))
                dtSource.Columns.Add("Value", GetType(Integer))
                ' Every element must be a Common_Objects.ListItem, or the implicit cast throws and
                ' the method faults.
                For Each leadrow As Common_Objects.ListItem In arsource
                    Dim dr As DataRow = dtSource.NewRow
                    dr(colname) = leadrow.Text
                    dr("Value") = leadrow.Value
                    dtSource.Rows.Add(dr)
                Next
                ' Marks the copied rows Unchanged so they do not appear as pending additions.
                dtSource.AcceptChanges()
                If colname = "General Ledger Account" Then
                    dtSource.TableName = "GLAccounts"
                Else
                    dtSource.TableName = "CostCenters"
                End If
                If mLISource Is Nothing Then mLISource = New DataSet
                ' The old table is removed first because DataSet.Tables.Add throws
                ' DuplicateNameException on a repeated name; rebuilding a lookup replaces its
                ' table.
                If mLISource.Tables.Contains(dtSource.TableName) Then mLISource.Tables.Remove(dtSource.TableName)
                mLISource.Tables.Add(dtSource)

                retval.DataSource = dtSource
            End If
            ' colname is the display member in both branches; the displaymember argument is not
            ' used.
            retval.DisplayMember = colname
            retval.ValueMember = valuemember
            retval.Name = "ril" & colname
            retval.NullText = ""
            AddHandler retval.CloseUp, AddressOf EditorClosed
            retval.ImmediatePopup = True
            retval.AutoComplete = True
            retval.TextEditStyle = TextEditStyles.Standard
            ' Together with AutoComplete and ImmediatePopup, typing "41" narrows the popup to
            ' entries whose display text begins with 41.
            retval.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
            ' Columns are generated from the data source, then every column except colname is
            ' hidden, and colname sorts by its displayed text.
            retval.PopulateViewColumns()
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In retval.View.Columns
                If col.FieldName <> colname Then
                    col.Visible = False
                Else
                    col.SortMode = DevExpress.XtraGrid.ColumnSortMode.DisplayText
                End If
            Next

            Return retval
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex) 'MethodTimeLogger generated code
            Throw
        Finally
            myStopwatch.Stop() 'MethodTimeLogger generated code
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), myStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry") 'MethodTimeLogger generated code
        End Try

    End Function

End Class
