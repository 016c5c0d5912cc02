' Builds the ledger grid for one transaction account of a unit account, and fills the side list of
' transaction accounts that the view interface manages. LoadThisTransactionAccount queries the
' account header and its detail rows. For each entry it computes a running balance, an open amount
' and a highlight colour, then hands the entry to LoadARTRow. LoadARTRow appends it to two
' parallel sets of lists: one holding every entry and one leaving out reversal entries not flagged
' to show. The show-reversals toolbar button picks which set the selectors and the grid use, and
' SwitchDataSource swaps the grid between them while keeping the selected entry.
' ReplaceUnitAccountList stores summary rows that LoadTransactionAccountsBox later draws, and
' SelectedUnitTransactionAccountById makes one of them the current account.
Imports System.Reflection
Imports AlmeVo
Imports Caliber.Core
Imports Caliber.Core.Base
Imports Telmevia.AP.BLL

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView


#Region "Fields"

#End Region

#Region "CopiedMain"
    ''' <summary>
    ''' Runs after the show-reversals button has already changed state, while the grid still shows
    ''' the previous source, so the selected grid row is an index into the list being left. Pressing
    ''' Down reads mHiddenARTS and looks the entry up in mAllARTS; releasing does the reverse.
    ''' Mapping through the entry object keeps the same transaction selected even though its row
    ''' position differs between the two lists.
    ''' </summary>
    Private Sub SwitchDataSource()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger")
        Dim sw = Stopwatch.StartNew
        Try

            Dim selRowIdx As Integer = -1
            ' SourceDT is Nothing until the tables have been built, and then nothing is switched.
            If SourceDT IsNot Nothing Then
                If tsbShowReversals.Down Then 'need first visible destoryed record from the other list
                    If Me.gvmain.SelectedRowsCount > 0 Then
                        Dim art As Common_Objects.ARTransaction = mHiddenARTS(Me.gvmain.GetSelectedRows()(0))
                        Try
                            selRowIdx = mAllARTS.IndexOf(art)
                        Catch ex As Exception
                            selRowIdx = -1
                        End Try
                    End If
                    dgMain.DataSource = mAllRowsSource
                Else
                    If Me.gvmain.SelectedRowsCount > 0 Then
                        Dim art As Common_Objects.ARTransaction = mAllARTS(Me.gvmain.GetSelectedRows()(0))
                        Try
                            ' IndexOf compares entry objects, so an entry absent from the filtered
                            ' list, such as a hidden reversal, gives -1 here.
                            selRowIdx = mHiddenARTS.IndexOf(art)
                        Catch ex As Exception
                            selRowIdx = -1
                        End Try
                    End If
                    dgMain.DataSource = mHiddenRowsSource
                End If
                ' RefreshData makes the view take up the new data source before rows are selected
                ' by index in it.
                Me.gvmain.RefreshData()

                ' With no match, the last row of the now-active list is chosen; ARTCollection
                ' already follows the new button state. Example: if the selected reversal is
                ' hidden and 12 rows remain, row 11 is selected.
                If selRowIdx = -1 AndAlso Me.ARTCollection.Count > 0 Then selRowIdx = Me.ARTCollection.Count - 1
                If selRowIdx > -1 Then 'Check for >= 0 cause if it doesn't exist it will find a 0 row, which if not found is -1.
                    gvmain.SelectRow(selRowIdx)
                    Me.gvmain.FocusedRowHandle = selRowIdx
                    gvmain.MakeRowVisible(selRowIdx)
                    ' Invalidate marks both side panels for repaint and Update paints them at once
                    ' instead of waiting for the message queue.
                    Me.pnlLeft.Invalidate()
                    Me.pnlRight.Invalidate()

                    Me.pnlLeft.Update()
                    Me.pnlRight.Update()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the ledger for the current unit account. It resolves which transaction account to
    ''' show, loads its header into mCurUnitTransactionAccount, then walks the detail rows in order,
    ''' so each entry's Balance column is the running total up to that entry. When mCurUnitAccount
    ''' is Nothing nothing is loaded, although the grid has already been cleared.
    ''' </summary>
    Private Sub LoadThisTransactionAccount()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger")
        Dim sw = Stopwatch.StartNew
        Try
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim amount As Decimal = 0
            Dim countRows As Integer = 0
            Dim myObject As Common_Objects.ARTransaction

            Dim sql As String = ""
            Dim todaysBalance As Decimal = 0
            ClearDGMain_THREADSAFE()

            If mCurUnitAccount IsNot Nothing Then
                'only support one tranact account for now
                Dim taID As Integer
                Dim gdNumber As String
                If bIsNormal Then
                    'if we are loading normal account these values are already set and load faster
                    taID = Me.mCurUnitTransactionAccount.TAcctID
                Else
                    'if we are loading from a transaction we need to fet these values
                    taID = Me.mCurTransaction.TAcctID
                    gdNumber = ""
                    ' GetTAccountName writes the account name straight into TAcctName and the
                    ' account's number suffix into gdNumber; a failed query shows its message and
                    ' ends the load before any ledger data is read.
                    If GetTAccountName(taID, TAcctName, gdNumber, erMsg) Then
                    Else
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    If Me.mCurUnitAccount IsNot Nothing Then
                        ' A nine-character unit account number takes the suffix directly, and any
                        ' other length gets a hyphen: "123456789" with "01" gives "12345678901",
                        ' while "4521" with "01" gives "4521-01".
                        If Len(Me.mCurUnitAccount.AccountNumber.ToString) = 9 Then
                            Me.mTAcctNumber = Me.mCurUnitAccount.AccountNumber & gdNumber
                        Else
                            Me.mTAcctNumber = Me.mCurUnitAccount.AccountNumber & "-" & gdNumber
                        End If
                    End If
                End If
                sql = "EXEC LoadTransactionAccount " & xNullFunctions.iNull(taID)
                If Not DT.SelectFill(sql, "TA", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                ' Only the first header row is used; if the procedure returns none,
                ' mCurUnitTransactionAccount keeps its previous value.
                For Each row As DataRow In ds.Tables("TA").Rows
                    Me.mCurUnitTransactionAccount = New Common_Objects.TransactionAccount(row)
                    Exit For
                Next

                ' Details go into a second table, Det, of the same DataSet and are selected by
                ' both the unit account and the transaction account.
                sql = "EXEC LoadUnitTransactionAccountDetails " & xNullFunctions.iNull(mCurUnitAccount.ID) & ", " & xNullFunctions.iNull(taID)
                If Not DT.SelectFill(sql, "Det", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                ' mMaxDelinquencyStageName is reset here and overwritten by each detail row, so it
                ' ends with the last row's value, or stays empty when there are no rows.
                Me.mLastLoadedTAcctID = taID
                Me.mMaxDelinquencyStageName = ""
                For Each row As DataRow In ds.Tables("Det").Rows
                    Me.mMaxDelinquencyStageName = xNullFunctions.sNull(row("MaxDelStageName"))
                    myObject = New Common_Objects.ARTransaction(row, 1)
                    Dim Row1 As New DataGridViewRow
                    ' The posting code object is resolved through the entry's client because the
                    ' detail row carries only its ID; the colouring below and the Posting Code
                    ' column both need it.
                    Dim clnt As Common_Objects.Client = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, myObject.ClientID)
                    myObject.PostingCode = clnt.GetPostingCodeFromID(myObject.PostingCodeID)

                    countRows = countRows + 1
                    Dim tID = myObject.ID
                    ' With reversals hidden, a reversed or reversing entry adds to the running
                    ' balance only when ShowReversal is set; with reversals shown, every entry
                    ' adds. Example: 100, then -30 flagged as a reversal without ShowReversal,
                    ' then 50 gives balances 100, 100, 150 with the button up, and 100, 70, 120
                    ' with it down.
                    If Not Me.tsbShowReversals.Down Then
                        If myObject.ReversalID > 0 Or myObject.Reversed = True Then
                            If myObject.ShowReversal Then
                                amount = amount + myObject.Amount
                            End If
                        Else
                            amount = amount + myObject.Amount
                        End If
                    Else
                        amount = amount + myObject.Amount
                    End If

                    ' Entries dated before tomorrow, that is today or earlier, make up today's
                    ' balance, and every row counts here whatever its reversal state.
                    If myObject.PostingDate < DateAdd(DateInterval.Day, 1, Today) Then todaysBalance = todaysBalance + myObject.Amount
                    Row1.Tag = myObject
                    ' Colour falls back to Transparent. Each highlight comes in two close shades
                    ' picked by whether countRows is even, which bands alternate rows. countRows
                    ' counts every detail row, hidden ones included.
                    Dim cellBackColor As Color = Color.Transparent
                    If myObject.Reversed Or myObject.ReversalID > 0 Or myObject.PartialCreditReversal Then
                        If countRows Mod 2 = 0 Then
                            cellBackColor = Color.FromArgb(244, 241, 132)
                        Else
                            cellBackColor = Color.FromArgb(251, 248, 139)
                        End If
                    Else
                        If myObject.InDispute Then
                            If countRows Mod 2 = 0 Then
                                cellBackColor = Color.FromArgb(248, 140, 0)
                            Else
                                cellBackColor = Color.FromArgb(255, 147, 7)
                            End If
                        Else
                            ' Precedence is reversal, then dispute, then unapplied amount. A
                            ' charge of 100 with 100 applied is not coloured. A payment of -40 needs
                            ' AppliedAmount 40 to be uncoloured.
                            If myObject.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge And myObject.Amount <> xNullFunctions.decNull(row("AppliedAmount")) Then
                                If countRows Mod 2 = 0 Then
                                    cellBackColor = Color.FromArgb(194, 86, 95)
                                Else
                                    cellBackColor = Color.FromArgb(201, 93, 102)
                                End If
                            ElseIf myObject.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit And -myObject.Amount <> xNullFunctions.decNull(row("AppliedAmount")) Then
                                If countRows Mod 2 = 0 Then
                                    cellBackColor = Color.FromArgb(124, 191, 114)
                                Else
                                    cellBackColor = Color.FromArgb(131, 198, 121)
                                End If
                            End If
                        End If
                    End If
                    ' For a positive amount the open amount is Amount minus AppliedAmount, and for
                    ' any other amount it is Amount plus AppliedAmount; a reversal flag also
                    ' subtracts the amount itself. Example: 100 with 30 applied gives 70, or -30
                    ' if reversed; -40 with 10 applied gives -30, or 10 if reversed.
                    Dim openAmnt As Decimal = 0
                    If myObject.Amount > 0 Then
                        If myObject.Reversed Or myObject.ReversalID > 0 Then
                            openAmnt = myObject.Amount - myObject.AppliedAmount + (myObject.Amount * -1)
                        Else
                            openAmnt = myObject.Amount - myObject.AppliedAmount
                        End If
                    ElseIf myObject.Reversed Or myObject.ReversalID Then
                        openAmnt = myObject.Amount + myObject.AppliedAmount + (myObject.Amount * -1)
                    Else
                        openAmnt = myObject.Amount + myObject.AppliedAmount
                    End If
                    If (myObject.Reversed Or myObject.ReversalID > 0) And Not myObject.ShowReversal And Not Me.tsbShowReversals.Down Then
                        Row1.Visible = False
                    End If
                    ' LoadARTRow receives the running balance as it stands after this entry. It
                    ' places the row in the full list, and also in the filtered list unless the
                    ' entry is a reversal not flagged to show.
                    LoadARTRow(myObject, openAmnt, amount, cellBackColor)
                Next

                ' The second argument is true when today's balance differs from the final running
                ' balance, for example when future-dated entries exist.
                SetlblTodaysBalance_THREADSAFE("Balance as of today:  " & Functions.FormatCurrency(todaysBalance), todaysBalance <> amount)

                ' Binds the table the button currently selects; the other table is filled as well,
                ' and SwitchDataSource uses it later.
                SetDGDataSourceThreadSafe(dgMain, Me.SourceDT)
                Me.SetDGColumnWidthsThreadSafe(dgMain)

                Me.RefreshForm_THREADSAFE()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub


    ''' <summary>
    ''' From another thread, this invokes itself through the delegate on the UI thread, and that
    ''' second call, with no invoke required, assigns the source directly.
    ''' </summary>
    Private Sub SetDGDataSourceThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal dt As DataTable)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {dg, dt})
        Dim sw = Stopwatch.StartNew
        Try
            Try
                If dg.InvokeRequired Then
                    Dim dgC As New DEL_SetDGDataSource(AddressOf SetDGDataSourceThreadSafe)
                    Me.Invoke(dgC, New Object() {dg, dt})
                Else
                    dg.DataSource = dt
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same self-invoke pattern as SetDGDataSourceThreadSafe; the settings are applied to
    ''' gvmain's columns whatever grid is passed in.
    ''' </summary>
    Private Sub SetDGColumnWidthsThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {dg})
        Dim sw = Stopwatch.StartNew
        Try
            Try
                If dg.InvokeRequired Then
                    Dim dgC As New DEL_SetDGColumnWidths(AddressOf SetDGColumnWidthsThreadSafe)
                    Me.Invoke(dgC, New Object() {dg})
                Else
                    Dim ColWidth As Integer = 80
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvmain.Columns
                        ' Sorting and filtering are turned off on every column. Balance holds a
                        ' running total computed in load order, which a reordered view would no
                        ' longer match.
                        column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                        column.OptionsFilter.AllowFilter = False

                        ' Field names are compared trimmed and lower-cased. Balance, Amount and
                        ' Open Amount each get an 80-pixel fixed width, a right-aligned header and
                        ' two-decimal currency format.
                        If column.FieldName.Trim.ToLower = "balance" Then
                            column.Width = ColWidth
                            column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            column.DisplayFormat.FormatString = "c2"
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            column.OptionsColumn.FixedWidth = True
                        ElseIf column.FieldName.Trim.ToLower = "amount" Then
                            column.Width = ColWidth
                            column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            column.DisplayFormat.FormatString = "c2"
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            column.OptionsColumn.FixedWidth = True
                        ElseIf column.FieldName.Trim.ToLower = "open amount" Then
                            column.Width = ColWidth
                            column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            column.DisplayFormat.FormatString = "c2"
                            column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            column.OptionsColumn.FixedWidth = True
                        ElseIf column.FieldName.Trim.ToLower = "ref #" Then
                        ElseIf column.FieldName.Trim.ToLower = "posting date" Then
                            column.Width = ColWidth
                            column.OptionsColumn.FixedWidth = True
                        End If

                    Next
                    ' With auto width on, the fixed-width columns keep their size and the others
                    ' share the remaining grid width.
                    Me.gvmain.OptionsView.ColumnAutoWidth = True

                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Appends one entry to parallel lists at matching positions: row i of a table, item i of its
    ''' ARTS list, and its visibility flag and colour all describe the same entry. SwitchDataSource
    ''' and the selectors below rely on that alignment. BuildDataSource is called while
    ''' mHiddenRowsSource is still Nothing.
    ''' </summary>
    Private Sub LoadARTRow(ByVal art As Common_Objects.ARTransaction, ByVal openAmt As Decimal, ByVal balance As Decimal, _
                           ByVal custombackcolor As Color)
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {art, openAmt, balance, custombackcolor})
        Dim sw = Stopwatch.StartNew
        Try
            Dim row As DataRow
            Dim rows As New ArrayList
            Try
                If Me.mHiddenRowsSource Is Nothing Then
                    BuildDataSource()
                End If

                row = mAllRowsSource.NewRow()
                row("Posting Date") = art.PostingDate
                row("Posting Code") = art.PostingCode
                row("Description") = art.Description
                row("Notation") = art.SupportingText
                row("Ref #") = art.RefNumber
                row("Amount") = art.Amount
                row("Open Amount") = openAmt
                row("Balance") = balance
                ' Every entry goes into the full set, and the visibility flag added for it is
                ' True.
                mAllRowsSource.Rows.Add(row)
                mAllARTS.Add(art)
                mAllVisibles.Add(True)
                mAllCustomColors.Add(custombackcolor)

                ' A reversed or reversing entry is left out of the filtered set unless
                ' ShowReversal is set, matching the balance rule in LoadThisTransactionAccount. A
                ' fresh row is made from the second table, since a DataRow can be added only to
                ' the table that created it.
                If Not ((art.Reversed Or art.ReversalID > 0) And Not art.ShowReversal) Then

                    row = mHiddenRowsSource.NewRow()
                    row("Posting Date") = art.PostingDate
                    row("Posting Code") = art.PostingCode
                    row("Description") = art.Description
                    row("Notation") = art.SupportingText
                    row("Ref #") = art.RefNumber
                    row("Amount") = art.Amount
                    row("Open Amount") = openAmt
                    row("Balance") = balance
                    mHiddenRowsSource.Rows.Add(row)
                    mHiddenARTS.Add(art)
                    Me.mHiddenVisibles.Add(True)
                    Me.mHiddenCustomColors.Add(custombackcolor)

                End If

            Catch ex As Exception
                ' An error is shown in a message box and not rethrown, so the caller's loop
                ' carries on with the next entry.
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' ARTCollection, CustomColors, SourceDT and RowVisibility all switch on the same button state,
    ''' so code using them together gets members of one aligned set.
    ''' </summary>
    Private ReadOnly Property ARTCollection As ArrayList
        Get
            If Me.tsbShowReversals.Down Then Return Me.mAllARTS
            Return Me.mHiddenARTS
        End Get
    End Property

    Private ReadOnly Property CustomColors As ArrayList
        Get
            If Me.tsbShowReversals.Down Then Return Me.mAllCustomColors
            Return Me.mHiddenCustomColors
        End Get
    End Property

    Private ReadOnly Property SourceDT As DataTable
        Get
            If Me.tsbShowReversals.Down Then Return Me.mAllRowsSource
            Return Me.mHiddenRowsSource
        End Get
    End Property

    Private ReadOnly Property RowVisibility As List(Of Boolean)
        Get
            If Me.tsbShowReversals.Down Then Return Me.mAllVisibles
            Return Me.mHiddenVisibles
        End Get
    End Property

#End Region

    Public Property HideBalanceZeroAccount As Boolean Implements Telmevia.AP.BLL.ITransactionAccountView.HideBalanceZeroAccount

    Public Property LoadFromDb As Boolean Implements Telmevia.AP.BLL.ITransactionAccountView.LoadFromDb

    ''' <summary>
    ''' Both ID accessors read the current objects as they stand and load nothing.
    ''' </summary>
    Public ReadOnly Property CurUnitAccountId() As Integer Implements Telmevia.AP.BLL.ITransactionAccountView.CurUnitAccountId
        Get
            Return xNullFunctions.iNull(Me.mCurUnitAccount.ID)
        End Get
    End Property

    Public ReadOnly Property CurUnitTransactionAccountId() As Integer Implements Telmevia.AP.BLL.ITransactionAccountView.CurUnitTransactionAccountId
        Get
            Return Me.mCurUnitTransactionAccount.TAcctID
        End Get
    End Property

    ''' <summary>
    ''' Keeps the summary rows in the tag shape LoadTransactionAccountsBox reads: the account at 0
    ''' and the row holding its Balance at 1.
    ''' </summary>
    Public Sub ReplaceUnitAccountList(unitAccounts As IEnumerable(Of DataRow)) Implements ITransactionAccountView.ReplaceUnitAccountList
        ' Replaces the whole stored list; the grid changes only when LoadTransactionAccountsBox
        ' runs. Only the ID, name and default flag are copied into the account object, and the
        ' balance stays in the DataRow kept in the tag.
        mDGVRows = New List(Of DataGridViewRow)
        For Each r As DataRow In unitAccounts
            Dim ta As New Common_Objects.TransactionAccount With {
                .TAcctID = xNullFunctions.iNull(r("TAcctID"), 0, True),
                .TAcctName = xNullFunctions.sNull(r("TAcctName"), 0, True),
                .IsDefault = xNullFunctions.bNull(r("IsDefault"), 0, True)}
            mDGVRows.Add(New DataGridViewRow With {.Tag = New Object() {ta, r}})
        Next
    End Sub

    ''' <summary>
    ''' Redraws the account list from mDGVRows. It reads two tag shapes: the pair from
    ''' ReplaceUnitAccountList, taking Balance from its DataRow, or a bare account object, taking
    ''' the balance from the third cell when the row has more than two cells. Each new row is tagged
    ''' with the account object alone, the shape SelectedUnitTransactionAccountById casts to.
    ''' </summary>
    Public Sub LoadTransactionAccountsBox() Implements ITransactionAccountView.LoadTransactionAccountsBox
        dgTAccts.ClearDG()
        ' With no stored list, the grid is left empty after ClearDG.
        If mDGVRows Is Nothing Then Exit Sub
        For Each row As DataGridViewRow In mDGVRows
            Dim r As New ControlsLib.DJDataGridViewRow()
            Dim t As Common_Objects.TransactionAccount = Nothing
            Dim bal As Decimal = 0
            If TypeOf row.Tag Is Object() Then
                t = DirectCast(DirectCast(row.Tag, Object())(0), Common_Objects.TransactionAccount)
                bal = xNullFunctions.decNull(DirectCast(row.Tag, Object())(1)("Balance"))
            ElseIf TypeOf row.Tag Is Common_Objects.TransactionAccount Then
                t = DirectCast(row.Tag, Common_Objects.TransactionAccount)
                If row.Cells.Count > 2 Then bal = xNullFunctions.decNull(row.Cells(2).Value)
            End If
            r.Tag = t
            r.CreateCells(dgTAccts, xNullFunctions.Ensure2Digits(t.TAcctID), t.TAcctName, bal)
        Next
        dgTAccts.SetProperties()
    End Sub

    ''' <summary>
    ''' Selects the account with this ID; ID 0, or an ID no longer listed, selects the default account.
    ''' </summary>
    Public Sub SelectedUnitTransactionAccountById(transactionAccountId As Integer) Implements ITransactionAccountView.SelectedUnitTransactionAccountById
        ' A row whose ID matches wins at once; until then, the first default row seen is kept as
        ' the fallback. Example: with rows 1 (default) and 2, asking for 2 returns row 2, while
        ' asking for 7 returns row 1.
        Dim found As DataGridViewRow = Nothing
        For Each r As DataGridViewRow In dgTAccts.AllRows
            Dim ta = DirectCast(r.Tag, Common_Objects.TransactionAccount)
            If ta.TAcctID = transactionAccountId Then found = r : Exit For
            If found Is Nothing AndAlso ta.IsDefault Then found = r
        Next
        ' With no match and no default row, the selection and mCurUnitTransactionAccount stay as
        ' they were.
        If found Is Nothing Then Exit Sub
        dgTAccts.ClearSelection()
        dgTAccts.SelectRow(found)
        mCurUnitTransactionAccount = DirectCast(found.Tag, Common_Objects.TransactionAccount)
    End Sub

    ''' <summary>
    ''' Runs GetTransactionAccountInfo and copies TAcctName and TAccountNumber into the ByRef
    ''' outputs. With several rows the last one wins; with none, the outputs keep their values and
    ''' the call still returns True. It returns False only when SelectFill fails, leaving erMsg as
    ''' SelectFill set it.
    ''' </summary>
    Private Function GetTAccountName(ByVal taID As Integer, ByRef sAccountName As String, ByRef sTransAccountNumber As String, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {taID, sAccountName, sTransAccountNumber, erMsg})
        Dim sw = Stopwatch.StartNew
        Try
            Dim sql As String = ""
            Dim ds As New DataSet
            sql = "EXEC [GetTransactionAccountInfo] " & xNullFunctions.iNull(taID)

            If Not DT.SelectFill(sql, "TAI", ds, erMsg) Then
                Return False
            End If


            For Each row As DataRow In ds.Tables("TAI").Rows
                sAccountName = xNullFunctions.sNull(row("TAcctName"))
                sTransAccountNumber = xNullFunctions.sNull(row("TAccountNumber"))
            Next

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Function

#Region "Designer"

#End Region
End Class
