' Fills and manages the delinquency entry grid of FrmDelinquencyEntry: it fills a row's
' client-dependent combo cells, sets up combo editors and opens a calendar for the delinquency
' date. LoadClientBasedCombos keeps one ClientSpecificRowSettings per client in mARClientSettings.
' It queries the database only when that cached entry is empty or flagged for reload, then copies
' the cached lists into the row's cells. Selections carry from row to row through the form fields
' mLastTAcct, mLastProcess and mLastStage. Every method logs entry, elapsed time and faults
' through LoggingService.MethodTimeLogger, and rethrows any exception after logging it.
Imports System.Reflection
Imports System.Windows.Forms
Imports AP
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Serilog


Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'these variables are used by datagrid combo boxes to temporarily store the value
    'of the previous value so and then
    'we can use this to determine what values should be pre-selected in the lists

    Private Sub LoadClientBasedCombos(ByVal row As Integer, ByVal idx As Integer)

        ' Fills the account, owner, address, transaction account, process and stage combo cells of
        ' grid row row with choices for the client at position idx in arClients, and sets default
        ' selections. Entry is logged before any check, and the Finally block logs elapsed time
        ' even when the method leaves early through Exit Sub.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {row, idx}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try

            ' A negative index means no client is chosen, so the method returns before touching
            ' the row, and its cells and lists stay as they were.
            If idx < 0 Then Exit Sub 'could reset
            Dim ds As New System.Data.DataSet
            Dim msg, sql As String
            msg = "" : sql = ""
            'Load up and display the data in the grid for this row

            Dim cbAccount As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colAccount.Index), DataGridViewComboBoxCell)

            Dim cbOwner As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colOwner.Index), DataGridViewComboBoxCell)

            Dim cbAddress As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colAddress.Index), DataGridViewComboBoxCell)

            Dim cbTransAccount As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colTransAccount.Index), DataGridViewComboBoxCell)

            Dim cbDelinquencyProcess As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colDelProcess.Index), DataGridViewComboBoxCell)

            Dim cbStage As DataGridViewComboBoxCell =
        CType(dgMain.Rows(row).Cells(colStage.Index), DataGridViewComboBoxCell)


            'always clear out the list boxes
            cbAccount.Items.Clear()
            cbOwner.Items.Clear()
            cbAddress.Items.Clear()
            cbTransAccount.Items.Clear()
            cbDelinquencyProcess.Items.Clear()
            cbStage.Items.Clear()

            Dim vOldAccount As Object = cbAccount.Value
            Dim vOldOwner As Object = cbOwner.Value
            Dim vOldAddress As Object = cbAddress.Value
            Dim vOldTAcct As Object = cbTransAccount.Value
            Dim vOldProcess As Object = cbDelinquencyProcess.Value
            Dim vOldStage As Object = cbStage.Value

            Dim d As DelDataRowTag
            ' The row's tag holds a DelDataRowTag, and a new one is made when the row has none.
            ' Its ClientID is set only when an existing cache entry is found in the loop below.
            If Not dgMain.Rows(row).Tag Is Nothing Then
                d = dgMain.Rows(row).Tag
            Else
                d = New DelDataRowTag
            End If

            Dim cSettings As ClientSpecificRowSettings = Nothing
            ' Searches the per-client cache by client ID, and the first match is used.
            For Each OBJ As ClientSpecificRowSettings In mARClientSettings
                If OBJ.ClientID = xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID) Then
                    cSettings = OBJ
                    d.ClientID = OBJ.ClientID
                    Exit For
                End If
            Next

            ' A client not yet cached gets a new settings object, which is added to
            ' mARClientSettings so later rows for the same client reuse it.
            If cSettings Is Nothing Then
                cSettings = New ClientSpecificRowSettings(CType(xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID), Integer))
                mARClientSettings.Add(cSettings)
            End If

            ' Data is loaded when the cached account list is empty or Reload is set. An empty list
            ' counts as not loaded, so a client with no accounts having open charges is queried
            ' again on every call. Likewise, if a stored procedure below fails, the lists stay
            ' cleared and the next call tries again.
            If cSettings.OBJAccounts.Count = 0 Or cSettings.Reload Then
                'need to load the accounts for the first time
                cSettings.Reload = False
                cSettings.OBJAddresses.Clear()
                cSettings.OBJAccounts.Clear()
                cSettings.OBJOwners.Clear()

                ' Accounts with their owners and addresses for the client are filled into table
                ' AOA of ds. On failure the message is shown and the method returns, and the
                ' Finally block still logs timing.
                Dim dbParamArrayLoadAOA As System.Data.OleDb.OleDbParameter() = _
                        New ArrayList From {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID), "@ClientID", ParameterDirection.Input)}.
                        ToArray(GetType(System.Data.OleDb.OleDbParameter))
                If DT.ExecuteSPFill("LoadAccountsOwnersAddresses", dbParamArrayLoadAOA, "AOA", ds, msg) = False Then MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

                'load up all AR Transactions
                Dim alLoadOpenDelinquencyChargesByClientShort As New System.Collections.ArrayList
                alLoadOpenDelinquencyChargesByClientShort.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer,
                    xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID), "@ClientID", ParameterDirection.Input))
                Dim dbParamArrayLoadOpenDelinquencyChargesByClientShort As System.Data.OleDb.OleDbParameter()
                dbParamArrayLoadOpenDelinquencyChargesByClientShort =
                    CType(alLoadOpenDelinquencyChargesByClientShort.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())

                Dim ARDS As New System.Data.DataSet
                ' Open delinquency charges for the client go into table ART of a separate data
                ' set, which is kept on the cached settings object.
                If DT.ExecuteSPFill("[LoadOpenDelinquencyChargesByClientShort]",
                     dbParamArrayLoadOpenDelinquencyChargesByClientShort, "ART", ARDS, msg) = False Then MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub
                cSettings.ARTransactionsDataSet = ARDS

                ' The sort order of the account rows follows mSortType. An empty string, for
                ' account number or any value not listed, keeps the order the procedure returned.
                Dim sortStr As String = ""
                Select Case mSortType
                    Case SortType.AccountNumber
                        sortStr = ""
                    Case SortType.Address
                        sortStr = "SortAddress, IsCurrent DESC"
                    Case SortType.LastName
                        sortStr = "LastName1"
                    Case SortType.DisplayName
                        sortStr = "Owner"
                End Select

                For Each r As System.Data.DataRow In ds.Tables("AOA").Select("", sortStr)

                    ' Only accounts with at least one open charge row in ART are kept. For
                    ' example, AOA accounts 5, 7 and 9 with charges for 5 and 9 give two entries.
                    ' Account, owner and address are added together, so the three lists stay
                    ' parallel: index n in each refers to the same account.
                    If ARDS.Tables("ART").Select("UnitAccountID = " & xNullFunctions.iNull(r("UnitAccountID"), 1)).Length > 0 Then
                        Dim ua As New UnitAccount
                        ua.ID = xNullFunctions.iNull(r("UnitAccountID"))
                        ua.UnitID = xNullFunctions.iNull(r("UnitID"))
                        ua.AccountNumber = xNullFunctions.sNull(r("AccountNumber"))
                        ua.IsCurrent = xNullFunctions.bNull(r("IsCurrent"))
                        ua.GroupID = xNullFunctions.iNull(r("GroupID"))
                        cSettings.OBJAccounts.Add(ua)
                        cSettings.OBJOwners.Add(xNullFunctions.sNull(r("Owner")))
                        cSettings.OBJAddresses.Add(xNullFunctions.sNull(r("Address")))
                    End If
                Next

                'load the transaction accounts
                cSettings.TransAccounts.Clear()

                ' Transaction accounts come from a procedure call built as SQL text with the
                ' client ID appended, and the result lands in table TA of ds.
                sql = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID, 1)
                DT.SelectFill(sql, "TA", ds, msg)
                For Each ro As System.Data.DataRow In ds.Tables("TA").Rows
                    ' A link row is kept only when LinkIsDeleted holds a value and that value is
                    ' false. A null LinkIsDeleted leaves the account out.
                    If Not IsDBNull(ro("LinkIsDeleted")) Then
                        If Not xNullFunctions.bNull(ro("LinkIsDeleted")) Then
                            Dim ct As New TransactionAccount(ro)
                            cSettings.TransAccounts.Add(ct)
                        End If
                    End If
                Next

                'load up stage and process
                cSettings.DelinquencyProcesses.Clear()
                ' Processes are taken from the form's preloaded mDSDel table DP, filtered by
                ' client, so no query runs for them. Each becomes a ListItem with the name as text
                ' and ProcessID as value.
                Dim rDel() As System.Data.DataRow = mDSDel.Tables("DP").Select("ClientID = " & xNullFunctions.iNull(CType(arClients(idx), Common_Objects.Client).ClientID, 1))
                For Each rDR As System.Data.DataRow In rDel
                    Dim p As New ListItem(xNullFunctions.sNull(rDR("ProcessName")), (xNullFunctions.iNull(rDR("ProcessID"))))
                    cSettings.DelinquencyProcesses.Add(p)
                Next

            End If


            ' From here the cached lists are copied into the row's cells, whether or not data was
            ' just loaded.
            For Each ua As UnitAccount In cSettings.OBJAccounts
                cbAccount.Items.Add(ua.AccountNumber)
            Next

            For Each s As String In cSettings.OBJOwners
                cbOwner.Items.Add(s)
            Next
            For Each s As String In cSettings.OBJAddresses
                cbAddress.Items.Add(s)
            Next
            ' Picks the transaction account to select. It starts with the first account, and any
            ' IsDefault account replaces it. An account named mLastTAcct also replaces it, and
            ' once that match is met, later defaults cannot replace it. Example: A, B (default), C
            ' with mLastTAcct = C gives C. With mLastTAcct = A it gives A, since B comes after the
            ' match.
            Dim theDefaultTAcct As TransactionAccount = Nothing
            Dim foundAnotherDefault As Boolean = False
            For Each tacct As TransactionAccount In cSettings.TransAccounts
                cbTransAccount.Items.Add(tacct.TAcctName)
                If theDefaultTAcct Is Nothing Then theDefaultTAcct = tacct
                If tacct.IsDefault And foundAnotherDefault = False Then theDefaultTAcct = tacct
                If mLastTAcct <> "" Then
                    If tacct.TAcctName = mLastTAcct Then theDefaultTAcct = tacct : foundAnotherDefault = True
                End If
            Next
            ' The choice is written back to mLastTAcct, so the next row loaded starts from the
            ' same account. With no transaction accounts, the cell value and mLastTAcct stay
            ' unchanged.
            If Not theDefaultTAcct Is Nothing Then cbTransAccount.Value = theDefaultTAcct.TAcctName : mLastTAcct = theDefaultTAcct.TAcctName

            ' The first process in the list is selected and its stages loaded. A later process
            ' whose name equals mLastProcess resets the flag, is selected in its turn and has its
            ' stages loaded too, so the remembered process ends up selected when it is in the
            ' list.
            Dim foundAProcess As Boolean = False
            For Each cli As ListItem In cSettings.DelinquencyProcesses
                cbDelinquencyProcess.Items.Add(cli.Text)
                If mLastProcess <> "" Then
                    If mLastProcess = cli.Text Then
                        If foundAProcess Then
                            foundAProcess = False
                        End If
                    End If
                End If
                If foundAProcess = False Then
                    cbDelinquencyProcess.Value = cli.Text
                    foundAProcess = True

                    'and load the stage
                    Dim pID As String = cli.Value
                    ' Stages come from mDSDel table DS for the chosen ProcessID. If mLastStage is
                    ' empty it takes the first stage's name, so that stage is selected. Otherwise
                    ' only a stage named mLastStage is selected, and when none matches, the stage
                    ' cell value is not assigned.
                    Dim foundAStage As Boolean = False
                    Dim theStage As String = ""
                    Dim rDel() As System.Data.DataRow = _
                        mDSDel.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(pID, 1))
                    For Each rDR As System.Data.DataRow In rDel
                        Dim s As New ListItem(xNullFunctions.sNull(rDR("StageName")), (xNullFunctions.iNull(rDR("StageID"))))
                        cSettings.DelinquencyStages.Add(s)
                        cbStage.Items.Add(s.Text)
                        theStage = s.Text
                        If foundAStage = False Then
                            If mLastStage = "" Then
                                mLastStage = theStage
                            End If
                            If s.Text = mLastStage Then
                                cbStage.Value = s.Text
                                foundAStage = True
                            End If
                        End If
                    Next
                End If
            Next

            Exit Sub


        Catch ex As Exception
            ' Failures are logged with the method and rethrown unchanged, so callers still receive
            ' the exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever rows are added to dgMain and calls LoadManualRow; the event arguments, such as
    ''' the added row index, are not passed on.
    ''' </summary>
    Private Sub dgMain_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgMain.RowsAdded
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            Me.LoadManualRow()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub


    Private Sub dgMain_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgMain.EditingControlShowing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            ' cb and dp are cleared on every editor change, so a previous cell's editor is never
            ' left in them. cb is set again only for BMComboBox editors shown while no billing
            ' record is loading.
            cb = Nothing : dp = Nothing
            If bBillingRecordLoading = False Then
                If TypeOf e.Control Is ControlsLib.BMComboBox Then
                    cb = CType(e.Control, BMComboBox)

                    ' DropDown style makes the combo editable as text with a list, and with
                    ' autocomplete off, typed text is not completed from the list.
                    cb.DropDownStyle = ComboBoxStyle.DropDown
                    cb.DropDownStyle = ComboBoxStyle.DropDown
                    cb.AutoCompleteMode = AutoCompleteMode.None
                    cb.AutoCompleteSource = AutoCompleteSource.None

                    ' The list is at least 200 pixels wide, or as wide as the column of the first
                    ' selected cell: a 150-pixel column gets 200 and a 260-pixel column gets 260.
                    ' At least one cell must be selected for the Item(0) lookup.
                    cb.DropDownWidth = Math.Max(200, dgMain.Columns(dgMain.SelectedCells.Item(0).ColumnIndex).Width)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing beyond the timing log happens when a cell is left.
    ''' </summary>
    Private Sub dgMain_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellLeave
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops the grid from showing its default error
    ''' dialog. With e.ThrowException left False, the error is not raised either.
    ''' </summary>
    Private Sub dgMain_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgMain.DataError
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub dgMain_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.CellMouseClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e}, False)

        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Clicks on row or column headers give a negative index and are ignored.
            If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub

            ' Only an editable delinquency date cell opens the calendar, and a read-only date cell
            ' does nothing.
            If e.ColumnIndex = dgMain.Columns.IndexOf(colDelinquencyDate) And _
                dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly = False Then
                Dim p As New APVBCheckPrinting.frmCalendar
                ' The calendar opens on the cell's date when IsDate accepts the cell value,
                ' otherwise on today.
                Dim HoldDate As Date = Today
                Dim r As Rectangle = dgMain.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                If IsDate(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                    HoldDate = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                End If
                p.calMain.SelectionStart = HoldDate
                ' Screen positions add the form, panel and grid offsets to the cell rectangle. The
                ' calendar's right edge lines up with the cell's right edge, shifted 4 pixels
                ' right.
                Dim x As Integer = Me.Left + pnlMain.Left + dgMain.Left + r.Right - p.Width + 4
                ' y is the bottom the calendar would have if shown 22 pixels below the cell. If
                ' that is less than the working area height, the calendar goes there; otherwise
                ' its bottom sits at the cell's bottom. Example: form top 100, panel 0, grid 50,
                ' cell bottom 300, height 180 gives y 652, so in a 1040-high area the top is 472.
                ' With cell bottom 900, y is 1252 and the top becomes 870.
                Dim y As Integer = Me.Top + pnlMain.Top + dgMain.Top + r.Bottom + 22 + p.Height
                Dim workArea As Rectangle = Screen.GetWorkingArea(Me)
                p.Location = New System.Drawing.Point(x,
                    CInt(IIf(y < workArea.Height,
                        Me.Top + pnlMain.Top + dgMain.Top + r.Bottom + 22,
                        Me.Top + pnlMain.Top + dgMain.Top + r.Bottom - p.Height)))
                If p.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' On OK the date is stored as a short date string. Selecting the next cell and
                    ' then this one needs a column to the right of the date column, otherwise the
                    ' index is out of range.
                    dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = p.calMain.SelectionStart.ToShortDateString
                    dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Selected = True
                    dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
                End If
            ElseIf e.ColumnIndex = colManual.Index Then

                ' For the colManual column the pending edit is committed at once, so the cell
                ' value changes on the click rather than when the cell is left.
                dgMain.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub
End Class
