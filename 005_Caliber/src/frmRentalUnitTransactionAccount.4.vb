' Fills a DevExpress ledger grid with the transactions of one transaction account and lets the
' user toggle reversal rows in and out. LoadThisTransactionAccount queries the account and its
' details, works out a running balance, an open amount and a row colour for each transaction, and
' hands each one to LoadARTRow. LoadARTRow appends the row to two DataTables, one holding every
' row and one leaving reversed rows out. Each table has parallel lists of transactions, visibility
' flags and colours in row order, and the ARTCollection, CustomColors, SourceDT and RowVisibility
' properties pick the set that matches the show-reversals button. SwitchDataSource swaps the grid
' between the two tables when that button changes and carries the selected transaction across,
' while the ThreadSafe helpers marshal grid updates onto the UI thread.
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"

    'shows the appropriate transactions depending on the status of show reversals
    Private Sub SwitchDataSource()
        ' Each method here uses the same wrapper: it logs entry under the ledger category, times
        ' the body, logs and rethrows any fault, and logs the elapsed milliseconds in Finally.
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' -1 means there is no selection to carry over to the new table.
            Dim selID As Integer = -1

            If SourceDT IsNot Nothing Then
                ' The button has already changed state when this runs, so Down means the grid is
                ' leaving the hidden table: the selected handle indexes mHiddenARTS and is looked
                ' up in mAllARTS.
                If tsbShowReversals.Down Then
                    'keep selection
                    If gvmain.SelectedRowsCount > 0 Then
                        ' A row handle works as a list index because sorting and filtering are
                        ' turned off in SetDGColumnWidthsThreadSafe, so grid rows stay in load
                        ' order.
                        Dim ART As ARTransaction = mHiddenARTS(gvmain.GetSelectedRows(0))
                        Try
                            ' LoadARTRow adds the same ARTransaction object to both lists, and
                            ' every row in the hidden list is also in the full list, so this
                            ' lookup finds it.
                            selID = mAllARTS.IndexOf(ART)
                        Catch ex As Exception
                            selID = -1
                        End Try
                    End If

                    dgMain.DataSource = mAllRowsSource
                Else
                    'keep selection
                    If gvmain.SelectedRowsCount > 0 Then
                        ' A row selected in the full list may be a reversal that is absent from
                        ' the hidden list. That gives -1, and the last row is selected.
                        Dim ART As ARTransaction = mAllARTS(gvmain.GetSelectedRows(0))
                        Try
                            selID = mHiddenARTS.IndexOf(ART)
                        Catch ex As Exception
                            selID = -1
                        End Try
                    End If

                    dgMain.DataSource = mHiddenRowsSource
                End If

                gvmain.RefreshData()
                ' ARTCollection now returns the list for the new table, so when there is no match
                ' the last row is selected; with 12 rows that is handle 11. An empty list leaves
                ' -1, and nothing is selected.
                If selID = -1 AndAlso ARTCollection.Count > 0 Then
                    selID = ARTCollection.Count - 1
                End If

                If selID > -1 Then

                    gvmain.SelectRow(selID)
                    gvmain.FocusedRowHandle = selID
                    gvmain.MakeRowVisible(selID)

                    ' Invalidate followed by Update repaints both side panels at once instead of
                    ' waiting for the next idle paint.
                    pnlLeft.Invalidate()
                    pnlRight.Invalidate()
                    pnlLeft.Update()
                    pnlRight.Update()
                End If

            End If
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    'Loads a Transaction account, its transactions and their details
    Private Sub LoadThisTransactionAccount()
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim dblSum As Decimal = 0
            Dim intCount As Integer = 0
            Dim dblTodaysBalance As Decimal = 0
            Dim sql As String = ""

            ' The grid is cleared first, so any early return below leaves an empty ledger rather
            ' than the previous account's rows.
            ClearDGMain_THREADSAFE()

            If mCurUnitAccount Is Nothing Then
                Return
            End If

                    Dim iTAccountID As Integer
                    ' When the ID comes from mCurTransaction, the name and number are looked up as
                    ' well, and the display number joins the unit account number and the
                    ' transaction account number with a dash, e.g. "A100" and "02" give "A100-02".
                    If bIsNormal Then
                        iTAccountID = mCurUnitTransactionAccount.TAcctID
                    Else
                        iTAccountID = mCurTransaction.TAcctID


                        Dim TAcctNumber As String = ""
                        ' TAcctName is filled through the ByRef argument; on a failed query the
                        ' user sees erMsg and loading stops.
                        If Not GetTAccountName(iTAccountID, TAcctName, TAcctNumber, erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return
                        Else
                            If mCurUnitAccount IsNot Nothing Then
                                mTAcctNumber = mCurUnitAccount.AccountNumber + "-" + TAcctNumber
                            End If
                        End If
                    End If

                    'Get Transactin Account
                    sql = "EXEC LoadTransactionAccount " & xNullFunctions.iNull(iTAccountID, 1, True)
                    ' SelectFill fills the named table inside ds and reports failure through
                    ' erMsg; both queries put their results into the same DataSet under different
                    ' table names.
                    If Not Globals.DT.SelectFill(sql, "TA", ds, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return
                    End If
                    ' Only the first row is used; a result with no rows leaves
                    ' mCurUnitTransactionAccount as it was.
                    For Each row As DataRow In ds.Tables("TA").Rows
                        mCurUnitTransactionAccount = New TransactionAccount(row)
                        Exit For
                    Next

                    'Get Transactions details
                    sql = "EXEC LoadUnitTransactionAccountDetails " & xNullFunctions.iNull(mCurUnitAccount.ID, 1, True) & ", " & xNullFunctions.iNull(iTAccountID, 1, True)
                    If Not Globals.DT.SelectFill(sql, "Det", ds, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return
                    End If

                    ' Reset here so that a result with no detail rows leaves it empty; otherwise
                    ' each row overwrites it, and the last row's value remains.
                    mMaxDelinquencyStageName = ""
                    For Each row As DataRow In ds.Tables("Det").Rows
                        mMaxDelinquencyStageName = xNullFunctions.sNull(row.Item("MaxDelStageName"), 0, True)

                        Dim ART As New ARTransaction(row, 1)
                        Dim r As New DataGridViewRow

                        ' The posting code is resolved through the transaction's client object,
                        ' and its Type drives the colouring below.
                        Dim artClient As Common_Objects.Client = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.TDClient, ART.ClientID)
                        ART.PostingCode = artClient.GetPostingCodeFromID(ART.PostingCodeID)

                        ' intCount counts every detail row, including reversals that are left out
                        ' of the hidden table, so the alternating shades follow the order of the
                        ' full list.
                        intCount += 1
                        Dim id = ART.ID
                        ' Running balance: with reversals hidden, reversed transactions and
                        ' reversal entries are skipped unless ShowReversal is set; with them
                        ' shown, every amount is added. For a reversed charge of 100, its reversal
                        ' of -100 and a charge of 50, hidden gives 0, 0, 50 and shown gives 100,
                        ' 0, 50.
                        If Not tsbShowReversals.Down Then
                            If Not (ART.ReversalID > 0 Or ART.Reversed) Then
                                dblSum += ART.Amount
                            Else
                                If ART.ShowReversal Then 'reversal
                                    dblSum += ART.Amount
                                End If
                            End If
                        Else
                            dblSum += ART.Amount
                        End If

                        'todays balance
                        If ART.PostingDate < DateAdd(DateInterval.Day, 1, Today) Then
                            dblTodaysBalance += ART.Amount
                        End If

                        r.Tag = ART
                        Dim CustomBackColor As System.Drawing.Color = Color.Transparent
                        'set backcolor to yellow if reversed
                        If ART.Reversed Or ART.ReversalID > 0 Or ART.PartialCreditReversal = True Then
                            If intCount Mod 2 = 0 Then
                                CustomBackColor = Color.FromArgb(244, 241, 132)
                            Else
                                CustomBackColor = Color.FromArgb(251, 248, 139)
                            End If
                            'set backcolor to Orange if disputed
                        ElseIf ART.InDispute Then
                            If intCount Mod 2 = 0 Then
                                CustomBackColor = Color.FromArgb(248, 140, 0)
                            Else
                                CustomBackColor = Color.FromArgb(255, 147, 7)
                            End If

                        Else
                            ' A null AppliedAmount counts as 0, so an unapplied charge of 100 is
                            ' coloured.
                            If ART.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge And ART.Amount <> xNullFunctions.decNull(row.Item("AppliedAmount"), 0, True, Nothing) Then
                                If intCount Mod 2 = 0 Then
                                    CustomBackColor = Color.FromArgb(194, 86, 95)
                                Else
                                    CustomBackColor = Color.FromArgb(201, 93, 102)
                                End If
                            ElseIf ART.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Credit And -ART.Amount <> xNullFunctions.decNull(row.Item("AppliedAmount"), 0, True, Nothing) Then

                                If intCount Mod 2 = 0 Then
                                    CustomBackColor = Color.FromArgb(124, 191, 114)
                                Else
                                    CustomBackColor = Color.FromArgb(131, 198, 121)
                                End If
                            End If

                        End If

                        'get open amount
                        Dim OpenAmt As Decimal = 0
                        ' Open amount: a charge of 100 with 30 applied gives 70, or -30 if
                        ' reversed; an amount of -100 with 30 applied gives -70, or 30 if
                        ' reversed, because adding the negated amount cancels the original.
                        If ART.Amount > 0 Then
                            If ART.Reversed Or ART.ReversalID > 0 Then
                                OpenAmt = (ART.Amount - ART.AppliedAmount) + (ART.Amount * -1)
                            Else
                                OpenAmt = ART.Amount - ART.AppliedAmount
                            End If
                        ElseIf ART.Reversed Or ART.ReversalID Then
                            OpenAmt = (ART.Amount + ART.AppliedAmount) + (ART.Amount * -1)
                        Else
                            OpenAmt = ART.Amount + ART.AppliedAmount
                        End If

                        'do not show reversals
                        If (ART.Reversed Or ART.ReversalID > 0) And Not ART.ShowReversal And Not tsbShowReversals.Down Then
                            r.Visible = False
                        End If

                        ' The running sum at this point becomes the row's Balance, and the same
                        ' value goes into both tables, so balances always reflect the toggle state
                        ' at load time.
                        LoadARTRow(ART, OpenAmt, dblSum, CustomBackColor)

                    Next

                    ' The second argument is True when today's balance differs from the final
                    ' running balance, for example when there are future-dated postings or when
                    ' reversals are left out of dblSum.
                    SetlblTodaysBalance_THREADSAFE("Balance as of today:  " + Functions.FormatCurrency(dblTodaysBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), Not dblTodaysBalance = dblSum)
                    ' SourceDT picks the table for the button's current state; the helpers below
                    ' marshal to the UI thread because this method may run on a worker thread.
                    SetDGDataSourceThreadSafe(dgMain, SourceDT)
                    SetDGColumnWidthsThreadSafe(dgMain)
                    RefreshForm_THREADSAFE()
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub SetDGDataSourceThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl, source As DataTable)
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", New Object() {dg, source}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Off the UI thread the method calls itself again on the form's thread with the
                ' same arguments. The inner Catch discards any error, so a failed bind is silent
                ' and is not logged as a fault.
                If dg.InvokeRequired Then
                    Dim d As New DEL_SetDGDataSource(AddressOf SetDGDataSourceThreadSafe)
                    Me.Invoke(d, New Object() {dg, source})
                Else
                    dg.DataSource = source
                End If
            Catch ex As Exception
                'dont care
            End Try
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub SetDGColumnWidthsThreadSafe(ByVal dg As DevExpress.XtraGrid.GridControl)
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", New Object() {dg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                If dg.InvokeRequired Then
                    Dim d As New DEL_SetDGColumnWidths(AddressOf SetDGColumnWidthsThreadSafe)
                    Me.Invoke(d, New Object() {dg})
                Else
                    Dim colwidth As Integer = 80
                    ' The columns come from gvmain whatever grid is passed in.
                    For Each dgCol As DevExpress.XtraGrid.Columns.GridColumn In gvmain.Columns
                        ' With sorting and filtering off, a row handle keeps matching the position
                        ' of its row in the table and in the parallel ART list, which
                        ' SwitchDataSource depends on.
                        dgCol.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                        dgCol.OptionsFilter.AllowFilter = False

                        ' Names are compared trimmed and lowercased, so they match the column
                        ' names LoadARTRow writes, such as "Balance"; the three money columns get
                        ' a fixed 80-pixel width, a right-aligned header and two-decimal currency
                        ' format.
                        If dgCol.FieldName.Trim.ToLower = "balance" Then
                            dgCol.Width = colwidth
                            dgCol.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            dgCol.DisplayFormat.FormatString = "c2"
                            dgCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            dgCol.OptionsColumn.FixedWidth = True
                        ElseIf dgCol.FieldName.Trim.ToLower = "amount" Then
                            dgCol.Width = colwidth
                            dgCol.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            dgCol.DisplayFormat.FormatString = "c2"
                            dgCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            dgCol.OptionsColumn.FixedWidth = True
                        ElseIf dgCol.FieldName.Trim.ToLower = "open amount" Then
                            dgCol.Width = colwidth
                            dgCol.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            dgCol.DisplayFormat.FormatString = "c2"
                            dgCol.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                            dgCol.OptionsColumn.FixedWidth = True
                        ElseIf dgCol.FieldName.Trim.ToLower = "ref #" Then
                        ElseIf dgCol.FieldName.Trim.ToLower = "posting date" Then
                            ' "Ref #" falls through with no settings, while the posting date gets
                            ' only the fixed width.
                            dgCol.Width = colwidth
                            dgCol.OptionsColumn.FixedWidth = True
                        Else
                            'dont do anything
                        End If
                    Next

                    ' Auto width stretches the columns that are not fixed to fill the rest of the
                    ' grid.
                    gvmain.OptionsView.ColumnAutoWidth = True

                End If
            Catch ex As Exception
            End Try
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub LoadARTRow(ByVal art As ARTransaction, ByVal openAmt As Decimal, ByVal balance As Decimal, custombackcolor As Color)
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", New Object() {art, openAmt, balance, custombackcolor}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim aobjlsFiles As New ArrayList

            Try
                ' Both tables are built lazily on the first row, and only the hidden table is
                ' checked to decide whether that has happened.
                If mHiddenRowsSource Is Nothing Then
                    BuildDataSource()
                End If

                Dim newRow As DataRow = mAllRowsSource.NewRow

                newRow.Item("Posting Date") = art.PostingDate
                newRow.Item("Posting Code") = art.PostingCode
                newRow.Item("Description") = art.Description
                newRow.Item("Notation") = art.SupportingText
                newRow.Item("Ref #") = art.RefNumber
                newRow.Item("Amount") = art.Amount
                newRow.Item("Open Amount") = openAmt
                newRow.Item("Balance") = balance

                ' The row, its ARTransaction, its visibility flag and its colour are appended
                ' together, so index i of each list describes row i of the table.
                mAllRowsSource.Rows.Add(newRow)
                mAllARTS.Add(art)
                mAllVisibles.Add(True)
                mAllCustomColors.Add(custombackcolor)

                ' The hidden table takes a row when it is neither a reversed transaction nor a
                ' reversal entry, with one exception: a reversal entry flagged ShowReversal is
                ' kept.
                If Not (art.Reversed Or (art.ReversalID > 0 And Not art.ShowReversal)) Then
                    newRow = mHiddenRowsSource.NewRow

                    newRow.Item("Posting Date") = art.PostingDate
                    newRow.Item("Posting Code") = art.PostingCode
                    newRow.Item("Description") = art.Description
                    newRow.Item("Notation") = art.SupportingText
                    newRow.Item("Ref #") = art.RefNumber
                    newRow.Item("Amount") = art.Amount
                    newRow.Item("Open Amount") = openAmt
                    newRow.Item("Balance") = balance

                    mHiddenRowsSource.Rows.Add(newRow)
                    mHiddenARTS.Add(art)
                    mHiddenVisibles.Add(True)
                    mHiddenCustomColors.Add(custombackcolor)
                End If

            Catch ex As Exception
                ' Errors while building a row are shown to the user and swallowed, so loading
                ' carries on with the next detail row and the outer fault log is not reached.
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' All four properties test the same button, so the table, transaction list, colours and
    ''' visibility flags always switch together.
    ''' </summary>
    Private ReadOnly Property ARTCollection As ArrayList
        Get
            If tsbShowReversals.Down Then
                Return mAllARTS
            Else
                Return mHiddenARTS
            End If
        End Get
    End Property

    Private ReadOnly Property CustomColors As ArrayList
        Get
            If tsbShowReversals.Down Then
                Return mAllCustomColors
            Else
                Return mHiddenCustomColors
            End If
        End Get
    End Property

    Private ReadOnly Property SourceDT As DataTable
        Get
            If tsbShowReversals.Down Then
                Return mAllRowsSource
            Else
                Return mHiddenRowsSource
            End If
        End Get
    End Property

    Private ReadOnly Property RowVisibility As List(Of Boolean)
        Get
            If tsbShowReversals.Down Then
                Return mAllVisibles
            Else
                Return mHiddenVisibles
            End If
        End Get
    End Property

    Private Function GetTAccountName(taID As Integer, ByRef sAccountName As String, ByRef sTransAccountNumber As String, ByRef erMsg As String) As Boolean
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Transaction Account Ledger", New Object() {taID, sAccountName, sTransAccountNumber, erMsg}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sql As String = ""
            Dim ds As New DataSet
            ' On a failed query this returns False and leaves the reason in erMsg.
            sql = "EXEC [GetTransactionAccountInfo] " & xNullFunctions.iNull(taID, 1, True)
            If Not Globals.DT.SelectFill(sql, "TAI", ds, erMsg) Then
                Return False
            Else
                ' Each row overwrites the outputs, so the last row wins; when there are no rows
                ' the function still returns True and the ByRef values stay as they were passed
                ' in.
                For Each R As DataRow In ds.Tables("TAI").Rows
                    sAccountName = xNullFunctions.sNull(R.Item("TAcctName"), 0, True)
                    sTransAccountNumber = xNullFunctions.sNull(R.Item("TAccountNumber"), 0, True)
                Next
                Return True
            End If
        Catch fault As Exception
            LoggingService.MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(method, watch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Function

#End Region

End Class
