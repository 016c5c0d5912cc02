' Drives the central disbursing form, which shows an account grid and two pending-item grids. The
' constructor calls LoadAccounts, which replaces the shared DataSet mDS and then calls
' LoadChartOfAccounts. LoadChartOfAccounts fills dgMain, with each row's Tag holding a
' Common_Objects.Account. LoadAccounts then fills the pending transfer and pending payment grids
' from four more stored-procedure results. Open and Edit act on the first selected dgMain row
' through that Tag, and Edit reloads the account grid after saving. Every method uses the same
' timing pattern: MethodTimeLogger.Enter, a stopwatch, Fault and rethrow on error, and Log of
' elapsed milliseconds in Finally.
Imports CaliberData
Imports Common_Objects
Imports Serilog
Imports SharedObjects
Imports AlmeVo
Imports System.Reflection

Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Passed unchanged to each account dialog that Edit opens.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Set by LoadChartOfAccounts to the AccountID of the row with AccountTypeID 3; stays 0 if no
    ''' such row comes back.
    ''' </summary>
    Private mHiddenGLExpenseAccountID As Integer = 0
    ''' <summary>
    ''' Filled from the same AccountTypeID 3 row as mHiddenGLExpenseAccountID, so after a load the
    ''' two hold the same ID.
    ''' </summary>
    Private mCDBankAccountID As Integer = 0

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        'Add any initialization after the InitializeComponent() call
        Me.tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        ' Loads every grid before the form is shown; any load error is reported by message box
        ' inside LoadAccounts rather than stopping construction.
        Call LoadAccounts()


        Dim sQry As String = ""
        Try
            sQry = "EXEC GetSettingValue 'CDBatchJE'"
            Dim iValue As Integer = 0
            DT.SelectScalarInteger(sQry, iValue, "")
            ' Any nonzero value of the CDBatchJE setting shows the batch journal entry button;
            ' zero hides it.
            If iValue <> 0 Then
                Me.tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                Me.tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
        Catch ex As Exception
            'just fail quietly
        End Try

    End Sub

    Private Sub Open()
        ' GetMethod with NonPublic and Instance and an empty type array resolves this private
        ' parameterless method, so the logger can identify it by reflection.
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("Open", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Central Disbursing", False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            ' Any one of the three role properties grants access; VB's Or evaluates all three
            ' checks before deciding.
            If gUsr.CheckRoleProperty("View Journal Entries") Or gUsr.CheckRoleProperty("Manage Journal Entries") Or gUsr.CheckRoleProperty("Accounting Administrator") Then
                Dim dr As DataGridViewRow
                Dim iRow As Integer
                If dgMain.SelectedRows.Count > 0 Then
                    ' DoEvents lets the wait cursor paint before the viewer form is built and
                    ' loaded.
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()

                    Dim frm As New frmGLViewer
                    ' Builds a placeholder client with ClientID -1 to stand for central
                    ' disbursing, because the viewer expects a client alongside the account.
                    Dim objClient As New Common_Objects.Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    objClient.ClientID = -1
                    objClient.Name = "Central Disbursing"
                    objClient.LegalName = objClient.Name
                    objClient.Code = "CD"
                    dr = dgMain.SelectedRows(0)
                    ' The row Tag is the Account object that LoadChartOfAccounts stored on the
                    ' row.
                    frm.LoadForm(dr.Tag, objClient, False, fMain.Location, fMain.Size)
                    frm.ShowDialog()
                    ' The viewer can end on a different account than it was opened with; when that
                    ' happens, the grid selection follows it.
                    If frm.Account.AccountID <> DirectCast(dgMain.SelectedRows(0).Tag, Common_Objects.Account).AccountID Then
                        For iRow = 0 To dgMain.Rows.Count - 1
                            If DirectCast(dgMain.Rows(iRow).Tag, Common_Objects.Account).AccountID = frm.Account.AccountID Then
                                dgMain.Rows(iRow).Cells(0).Selected = True
                                ' Exit Sub still runs the Finally block, so the elapsed time is
                                ' logged on this path too.
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            Else
                MsgBox("The current user lacks sufficient permissions to access this area.", MsgBoxStyle.Information, gBrandName)
            End If
        Catch e As Exception
            ' Logs the fault and rethrows, so the caller still sees the exception.
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("Open", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("Open", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub Edit()
        ' Uses the same reflection-based timing pattern as Open.
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("Edit", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Central Disbursing", False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                ' bReadOnly is passed to the dialog; handling of read-only mode is left to
                ' frmCDAccount.
                Dim frmAccount As New APVBCentralDispersing.frmCDAccount(bReadOnly)
                ' The dialog raises SelectBank when the user wants to pick a bank, and this form
                ' answers it through SelectBank below.
                AddHandler frmAccount.SelectBank, AddressOf SelectBank
                Dim ac As Common_Objects.Account = DirectCast(dgMain.SelectedRows(0).Tag, Common_Objects.Account)
                frmAccount.CurrentAccount = ac
                Dim iClientID As Integer = 0
                ' -1 marks central disbursing rather than a real client, matching the placeholder
                ' client in Open.
                iClientID = -1
                frmAccount.CurrentClient = iClientID

                frmAccount.BankAccountNumberEnabled = True
                ' Changes are copied back into the Account only on OK; a cancel leaves the object
                ' and the database untouched.
                If frmAccount.ShowDialog() = DialogResult.OK Then
                    With ac
                        Dim sMsg2 As String = ""

                        .Active = frmAccount.Active
                        .AccountNumber = frmAccount.AccountNumber
                        .AccountName = frmAccount.AccountName
                        .Description = frmAccount.Description
                        ' CategoryID is always reset to 0 here, whatever the dialog held.
                        .CategoryID = 0
                        .ParentID = frmAccount.ParentID
                        .Bank = frmAccount.Bank
                        .BankAccountNumber = frmAccount.BankAccountNumber
                        .CheckNumberSeries = frmAccount.CurrentAccount.CheckNumberSeries
                        .StartingCheckNumber = frmAccount.StartingCheckNumber

                        ' Check-printing display options are taken from the dialog only when a
                        ' bank is attached; otherwise every option is switched off and the account
                        ' name is used.
                        If frmAccount.Bank IsNot Nothing Then
                            .ShowBankAddress = frmAccount.ShowBankAddress
                            .ShowLocation = frmAccount.ShowLocation
                            .ShowFractional = frmAccount.ShowFractional
                            .ShowAccountName = frmAccount.ShowAccountName
                            ' UseName and UseOther are always set as opposites, and OtherName is
                            ' cleared whenever the account name is used.
                            If frmAccount.rUseName.Checked = True Then
                                .UseName = True
                                .UseOther = False
                                .OtherName = ""
                            Else
                                .UseName = False
                                .UseOther = True
                                .OtherName = frmAccount.txtOtherAccountName.Text
                            End If
                        Else
                            .ShowBankAddress = False
                            .ShowLocation = False
                            .ShowFractional = False
                            .ShowAccountName = False
                            .UseName = True
                            .UseOther = False
                            .OtherName = ""
                        End If


                        ' Keeps at most one ACH account among the grid's accounts: when this
                        ' account is ACH, every other row whose account has ACHAccount set is
                        ' cleared and saved at once, before this account is saved.
                        If .ACHAccount Then
                            For Each dgr As DataGridViewRow In dgMain.Rows
                                ' Compares by reference so that the account being edited is never
                                ' cleared.
                                If dgr.Tag IsNot ac Then
                                    If DirectCast(dgr.Tag, Common_Objects.Account).ACHAccount = True Then
                                        DirectCast(dgr.Tag, Common_Objects.Account).ACHAccount = False
                                        DirectCast(dgr.Tag, Common_Objects.Account).Save("")
                                    End If
                                End If
                            Next
                        End If

                        ' After saving, the whole account grid is rebuilt from the database, so
                        ' the current selection is lost and new balances appear.
                        .Save(sMsg2)
                        Call LoadChartOfAccounts()
                    End With
                End If
                ' Detaches the handler so this form's SelectBank is no longer wired to the closed
                ' dialog.
                RemoveHandler frmAccount.SelectBank, AddressOf SelectBank
            End If
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("Edit", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("Edit", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Public event handler for frmCDAccount.SelectBank; sender is the dialog that asked for a
    ''' bank.
    ''' </summary>
    Sub SelectBank(ByVal sender As APVBCentralDispersing.frmCDAccount)
        ' GetMethod with only a type array finds public methods, which fits here because a Sub
        ' without a modifier is Public.
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("SelectBank", New Type() {GetType(APVBCentralDispersing.frmCDAccount)}), "AP.Central Disbursing", New Object() {sender}, False)
        Dim sw = Diagnostics.Stopwatch.StartNew

        Try
            Dim frmSel As New frmBankManagement(True)
            frmSel.LoadForm(True)
            ' Only an OK result pushes the chosen bank back into the dialog through SetBank; a
            ' cancel leaves the dialog's bank unchanged.
            If frmSel.ShowDialog() = DialogResult.OK Then
                sender.SetBank(frmSel.Bank)
            End If
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("SelectBank", New Type() {GetType(APVBCentralDispersing.frmCDAccount)}), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("SelectBank", New Type() {GetType(APVBCentralDispersing.frmCDAccount)}), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the batch journal entry dialog modally; it is reachable only when the CDBatchJE
    ''' setting made its button visible.
    ''' </summary>
    Private Sub BatchJE()
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("BatchJE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Central Disbursing", False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            Dim frmNewJE As New frmMultiJEs
            frmNewJE.ShowDialog()

        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("BatchJE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("BatchJE", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub LoadChartOfAccounts()
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("LoadChartOfAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Central Disbursing", False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            Dim sErr As String = ""
            Dim sQry As String = ""
            ' Creates mDS if needed, so this method also works when it is called without
            ' LoadAccounts having run first.
            If mDS Is Nothing Then
                mDS = New DataSet
            End If
            ' Removes any earlier Accounts table so each reload starts without the previous
            ' results.
            If mDS.Tables.Contains("Accounts") Then
                mDS.Tables.Remove("Accounts")
            End If
            sQry = "EXEC [LoadCDChartOfAccounts]"
            ' On failure the message is shown and the method returns before dgMain is cleared, so
            ' the grid keeps its previous rows.
            If Not DT.SelectFill(sQry, "Accounts", mDS, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            dgMain.Rows.Clear()
            ' Sorted by AccountTypeID, then AccountName. With several type-3 rows, the last one by
            ' name sets the two ID fields.
            For Each dr As DataRow In mDS.Tables("Accounts").Select("", "AccountTypeID, AccountName")
                ' The type-3 check runs before the sysID filter, so a hidden row can still supply
                ' the two IDs.
                If xNullFunctions.iNull(dr("AccountTypeID"), 0, True) = 3 Then
                    mCDBankAccountID = CInt(xNullFunctions.iNull(dr("AccountID"), 0, True))
                    mHiddenGLExpenseAccountID = CInt(xNullFunctions.iNull(dr("AccountID"), 0, True))
                End If
                ' Rows whose sysID is -1 are left out of the grid but remain in the Accounts
                ' table.
                If Not xNullFunctions.iNull(dr("sysID"), 0, True) = -1 Then
                    Dim dgr As New DataGridViewRow
                    Dim ac As New Common_Objects.Account(dr, DT.ConnectionString, DT.URL, DT.ConnectionType)
                    ' A bank is loaded only when BankID is positive and the account reports
                    ' IsBankLink.
                    If xNullFunctions.iNull(dr("BankID"), 0, True) > 0 AndAlso ac.IsBankLink Then
                        ac.LoadBank(CInt(xNullFunctions.iNull(dr("BankID"), 0, True)))
                    End If
                    ' Open and Edit rely on every dgMain row carrying an Account in its Tag.
                    dgr.Tag = ac
                    dgr.CreateCells(dgMain, LoadDGR(ac, dr))
                    dgMain.Rows.Add(dgr)
                    ' Repaints as soon as a newly added row is visible, so the grid fills on
                    ' screen while the loop runs.
                    If dgr.Displayed Then
                        dgMain.Refresh()
                    End If
                End If
            Next
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("LoadChartOfAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("LoadChartOfAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    Private Sub LoadAccounts()
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("LoadAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Central Disbursing", False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            ' All three grids are cleared first, so a failed query below leaves the affected grids
            ' empty rather than stale.
            dgMain.Rows.Clear()
            dgPendingPayments.Rows.Clear()
            dgPendingTransfers.Rows.Clear()
            ' A new DataSet drops every table from the previous load, including the Accounts table
            ' that LoadChartOfAccounts then fills again.
            mDS = New DataSet
            Dim sErr As String = ""
            Dim sQry As String = ""
            Try
                ' LoadChartOfAccounts reports its own errors and returns, and loading of the
                ' pending items continues afterwards.
                Call LoadChartOfAccounts()
                sQry = "EXEC [LoadPendingCDTransactions]"
                ' Each of the four queries stops the whole load on failure, so every grid filled
                ' after it stays empty.
                If Not DT.SelectFill(sQry, "OpenItems", mDS, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                sQry = "EXEC [LoadPendingCDTransactionDetails]"
                If Not DT.SelectFill(sQry, "OpenItemDetails", mDS, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                sQry = "EXEC [LoadPendingCDPayments]"
                If Not DT.SelectFill(sQry, "PendingPayments", mDS, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                sQry = "EXEC [LoadPendingCDPaymentDetails]"
                If Not DT.SelectFill(sQry, "PendingPaymentDetails", mDS, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                For Each dr As DataRow In mDS.Tables("OpenItems").Select("", "")
                    Dim dgr As New DataGridViewRow
                    ' The transfer row's Tag holds the PaymentID, or 0 when it is null, instead of
                    ' an object.
                    dgr.Tag = xNullFunctions.iNull(dr("PaymentID"), 0, True)
                    dgr.CreateCells(dgPendingTransfers, LoadPendingTransferDGR(dr))
                    dgPendingTransfers.Rows.Add(dgr)
                Next
                ' Pending payment rows get no Tag; they carry only their display cells.
                For Each drPayment As DataRow In mDS.Tables("PendingPayments").Rows
                    Dim dgrPayment As New DataGridViewRow
                    dgrPayment.CreateCells(dgPendingPayments, LoadPendingPaymentDGR(drPayment))
                    dgPendingPayments.Rows.Add(dgrPayment)
                Next
                ' Clears the selection so no account starts selected, since Open and Edit act on
                ' the selected row.
                dgMain.ClearSelection()
            Catch ex As Exception
                ' Errors inside the data load are shown to the user and swallowed, so only
                ' failures in the grid clearing and DataSet creation reach the outer Fault and
                ' rethrow.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("LoadAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("LoadAccounts", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Sub

    ''' <summary>
    ''' Builds dgMain's four cells in order: account number, name, type name and signed balance.
    ''' </summary>
    Private Function LoadDGR(ByVal ac As Common_Objects.Account, ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("LoadDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.Account), GetType(DataRow)}, Nothing), "AP.Central Disbursing", New Object() {ac, dr}, False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            Dim arr As New ArrayList From {ac.AccountNumber, ac.AccountName, ac.AccountTypeName}
            ' The balance is shown as stored when DebitPositive is true, and negated otherwise.
            ' For example, a stored Balance of -250 on an account whose DebitPositive is false or
            ' null is shown as 250. A null Balance shows as 0.
            arr.Add(Functions.FormatCurrency(IIf(CBool(xNullFunctions.bNull(dr("DebitPositive"), 0, True)), xNullFunctions.decNull(dr("Balance"), 0, True, Nothing), -xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            Return DirectCast(arr.ToArray(GetType(Object)), Object())
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("LoadDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.Account), GetType(DataRow)}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("LoadDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Common_Objects.Account), GetType(DataRow)}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function

    ''' <summary>
    ''' Builds the pending-transfer cells in order: amount, client name, payee name and payment
    ''' date.
    ''' </summary>
    Private Function LoadPendingTransferDGR(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmCentralDisbursing).GetMethod("LoadPendingTransferDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), "AP.Central Disbursing", New Object() {dr}, False)
        Dim sw = Diagnostics.Stopwatch.StartNew
        Try
            Dim arr As New ArrayList
            arr.Add(Functions.FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            arr.Add(xNullFunctions.sNull(dr("ClientName"), 0, True))
            arr.Add(xNullFunctions.sNull(dr("PayeeName"), 0, True))
            Dim dtPayment As Date = CDate(xNullFunctions.dNull(dr("PaymentDate"), 0, True))
            ' The date is shown in the current culture's short date format, without the time.
            arr.Add(dtPayment.ToShortDateString())
            Return DirectCast(arr.ToArray(GetType(Object)), Object())
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmCentralDisbursing).GetMethod("LoadPendingTransferDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), e)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmCentralDisbursing).GetMethod("LoadPendingTransferDGR", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow)}, Nothing), sw.ElapsedMilliseconds, "AP.Central Disbursing")
        End Try
    End Function
#End Region
End Class
