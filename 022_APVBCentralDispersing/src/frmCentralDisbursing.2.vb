' Shows the central disbursing chart of accounts in dgMain and pending transfers and payments in
' two more grids, all filled by stored procedures into the shared DataSet mDS. Both constructors
' load every grid and then show the batch journal entry button only when the CDBatchJE setting is
' nonzero. Each dgMain row carries its Account object in Tag, which Open and Edit read back. Edit
' copies the dialog's values onto that Account, saves it and reloads the chart. A bank request
' from the dialog leaves through the SelectedBank event and comes back through SetBank to the
' dialog still open.
Imports Common_Objects
Imports ControlsLib
Imports SharedObjects
Imports APApplicationLayer
Imports AlmeVo
Imports CaliberData
Imports DevExpress.XtraBars

Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Raised by SelectBank when the account dialog asks for a bank; SetBank is the path by which a
    ''' chosen bank reaches that dialog.
    ''' </summary>
    Public Event SelectedBank As SelectedBankEventHandler

    ''' <summary>
    ''' Passed to every account dialog that Edit creates; nothing in this file changes it from
    ''' False.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Set during LoadChartOfAccounts to the AccountID of the last row with AccountTypeID 3 in sort
    ''' order, and left at 0 if there is none.
    ''' </summary>
    Private mHiddenGLExpenseAccountID As Integer = 0
    ''' <summary>
    ''' Filled by the same type 3 row as the hidden expense account, so both IDs always match after
    ''' a load.
    ''' </summary>
    Private mCDBankAccountID As Integer = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' Hidden first so the button stays hidden if the setting query throws, because the Catch
        ' below swallows the error.
        tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        ' Runs before the setting check; its own failures are reported in a message box and do not
        ' stop the constructor.
        LoadAccounts()

        Dim sSQL As String = ""
        Try
            sSQL = "EXEC GetSettingValue 'CDBatchJE'"
            Dim lResult As Integer = 0
            DT.SelectScalarInteger(sSQL, lResult, "")
            ' lResult is an Integer used as a condition, so any nonzero value shows the button and
            ' 0 hides it.
            If lResult Then
                tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub New(ByVal oInvoiceEntry As APInvoiceEntry)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        LoadAccounts()

        Dim sSQL As String = ""
        Try
            sSQL = "EXEC GetSettingValue 'CDBatchJE'"
            Dim lResult As Integer = 0
            DT.SelectScalarInteger(sSQL, lResult, "")
            If lResult Then
                tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            Else
                tsbBatchJEDX.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If
        Catch ex As Exception

        End Try

        ' Stored only after the grids and the button are set up; nothing in this file reads it.
        _invoiceEntry = oInvoiceEntry

    End Sub

    Private Sub Open()
        Dim acctid As Integer

        ' Does nothing when no row is selected.
        If dgMain.SelectedRows.Count > 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Lets the wait cursor paint before the viewer opens.
            System.Windows.Forms.Application.DoEvents()
            EventFactory.Factory.RaiseOpenGLViewer(dgMain.SelectedRows(0).Tag, acctid)

            ' acctid starts at 0; if it differs from the selected row's AccountID after the event,
            ' the row with that ID is selected, and no row is selected when no account matches.
            If acctid <> CType(dgMain.SelectedRows(0).Tag, Account).AccountID Then
                'we selected a journal to open.  select the account in the grid
                For i As Integer = 0 To dgMain.Rows.Count - 1
                    If CType(dgMain.Rows(i).Tag, Account).AccountID = acctid Then
                        dgMain.Rows(i).Cells(0).Selected = True
                    End If
                Next
            End If
        End If


    End Sub

    Private Sub Edit()
        Dim iAccount As Account
        Dim sError As String = ""
        Dim iCID As Integer
        Dim iBnk As Bank

        If dgMain.SelectedRows.Count > 0 Then
            ' Any earlier dialog is disposed first, so fAcct always points at the newest dialog,
            ' which is the one SetBank talks to.
            If fAcct IsNot Nothing Then
                fAcct.Dispose()
            End If
            fAcct = New frmCDAccount(bReadOnly)
            iAccount = CType(dgMain.SelectedRows(0).Tag, Account)
            ' Attached only while this dialog is in use and removed after it closes, whatever the
            ' result.
            AddHandler fAcct.SelectBank, AddressOf SelectBank
            fAcct.CurrentAccount = iAccount

            iCID = 0
            ' The client ends up as -1; the 0 above is overwritten at once.
            iCID = -1
            fAcct.CurrentClient = iCID

            fAcct.BankAccountNumberEnabled = True
            If fAcct.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                With iAccount
                    .Active = fAcct.Active
                    .AccountNumber = fAcct.AccountNumber
                    .AccountName = fAcct.AccountName
                    .Description = fAcct.Description
                    ' The category is cleared on every save from this dialog.
                    .CategoryID = Nothing
                    .ParentID = fAcct.ParentID
                    .Bank = fAcct.Bank
                    .BankAccountNumber = fAcct.BankAccountNumber
                    .CheckNumberSeries = fAcct.CurrentAccount.CheckNumberSeries
                    .StartingCheckNumber = fAcct.StartingCheckNumber
                    ' Without a bank all print flags are reset: nothing shown and the account's
                    ' own name used.
                    If Not fAcct.Bank Is Nothing Then
                        .ShowBankAddress = fAcct.chkBankAddress.Checked
                        .ShowLocation = fAcct.chkLocation.Checked
                        .ShowFractional = fAcct.chkFractional.Checked
                        .ShowAccountName = fAcct.chkShowAccountName.Checked

                        ' OtherName is kept only when the other-name option is chosen; otherwise
                        ' it is emptied.
                        If fAcct.rUseName.Checked Then
                            .UseName = True
                            .UseOther = False
                            .OtherName = ""
                        Else
                            .UseName = False
                            .UseOther = True
                            .OtherName = fAcct.txtOtherAccountName.Text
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
                    ' Keeps a single ACH account: every other grid row whose Account is ACH is
                    ' cleared and saved before the edited account is saved.
                    If .ACHAccount = True Then
                        'we may have a NEW ACH account
                        For Each Row As System.Windows.Forms.DataGridViewRow In dgMain.Rows
                            'find the original one (if its there)
                            If Row.Tag IsNot iAccount Then
                                With CType(Row.Tag, Account)
                                    If .ACHAccount = True Then
                                        .ACHAccount = False
                                        .Save("")
                                    End If
                                End With
                            End If
                        Next
                    End If

                    .Save(sError)
                    ' Rebuilds every row and its Account object, so the grid shows the values just
                    ' saved.
                    LoadChartOfAccounts()

                End With
            End If
            RemoveHandler fAcct.SelectBank, AddressOf SelectBank
        End If

    End Sub

    Public Sub SelectBank(ByVal sender As frmCDAccount)
        RaiseEvent SelectedBank(Me)
    End Sub

    Public Sub SetBank(ByVal bnk As Bank)
        ' Does nothing until Edit has created a dialog.
        If Not fAcct Is Nothing Then
            fAcct.SetBank(bnk)
        End If
    End Sub

    Private Sub BatchJE()
        EventFactory.Factory.RaiseOpenMultiJEForm()
    End Sub

    ''' <summary>
    ''' Reloads only the Accounts table into mDS and rebuilds dgMain sorted by account type, then
    ''' name.
    ''' </summary>
    Private Sub LoadChartOfAccounts()
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim row As System.Windows.Forms.DataGridViewRow
        Dim rows As DataRow()
        Dim iA As Common_Objects.Account

        sError = ""
        sSQL = ""

        ' Creates mDS when it is called before LoadAccounts has set it.
        If mDS Is Nothing Then
            mDS = New DataSet()
        End If

        If mDS.Tables.Contains("Accounts") Then
            mDS.Tables.Remove("Accounts")
        End If

        sSQL = "EXEC [LoadCDChartOfAccounts]"
        ' On failure dgMain keeps its old rows, since they are cleared only after a good fill.
        If Not DT.SelectFill(sSQL, "Accounts", mDS, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        dgMain.Rows.Clear()


        rows = mDS.Tables("Accounts").Select("", "AccountTypeID, AccountName")
        For i As Integer = 0 To rows.Length - 1
            With rows(i)
                ' The type 3 check runs before the sysID filter, so a hidden row can still set
                ' both account IDs.
                If xNullFunctions.iNull(.Item("AccountTypeID"), 0, True) = 3 Then
                    mCDBankAccountID = xNullFunctions.iNull(.Item("AccountID"), 0, True)
                    'it should always be the case that bank = expense for central dispersing?
                    mHiddenGLExpenseAccountID = xNullFunctions.iNull(.Item("AccountID"), 0, True)
                End If
                ' Rows with sysID -1 are left out of the grid; a null sysID reads as 0 and is
                ' shown.
                If xNullFunctions.iNull(.Item("sysID"), 0, True) <> -1 Then
                    row = New System.Windows.Forms.DataGridViewRow
                    iA = New Account(rows(i), DT.ConnectionString, DT.URL, DT.ConnectionType)
                    ' The bank is loaded only when BankID is above 0 and the account says it is
                    ' bank linked.
                    If xNullFunctions.iNull(.Item("BankID"), 0, True) > 0 Then
                        If iA.IsBankLink = True Then
                            iA.LoadBank(CType(xNullFunctions.iNull(.Item("BankID"), 0, True), Integer))
                        End If
                    End If
                    row.Tag = iA
                    row.CreateCells(dgMain, LoadDGR(iA, rows(i)))
                    dgMain.Rows.Add(row)

                    ' Refreshes only when the new row is on screen.
                    If row.Displayed Then
                        dgMain.Refresh()
                    End If
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Clears all three grids, starts a new mDS, then loads the chart and four pending tables in
    ''' order; a failed fill shows the error and stops, leaving the pending grids empty.
    ''' </summary>
    Private Sub LoadAccounts()

        Dim sError As String
        Dim sSQL As String

        Dim row As System.Windows.Forms.DataGridViewRow

        dgMain.Rows.Clear()
        dgPendingPayments.Rows.Clear()
        dgPendingTransfers.Rows.Clear()

        mDS = New DataSet()

        sError = ""
        sSQL = ""
        Dim rows As DataRow()

        Try
            ' A chart failure exits only LoadChartOfAccounts, so the pending tables still load.
            LoadChartOfAccounts()
            sSQL = "EXEC [LoadPendingCDTransactions]"
            ' OpenItemDetails and PendingPaymentDetails are filled but not read in this file.
            If Not DT.SelectFill(sSQL, "OpenItems", mDS, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sSQL = "EXEC [LoadPendingCDTransactionDetails]"
            If Not DT.SelectFill(sSQL, "OpenItemDetails", mDS, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            sSQL = "EXEC [LoadPendingCDPayments]"
            If Not DT.SelectFill(sSQL, "PendingPayments", mDS, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            sSQL = "EXEC [LoadPendingCDPaymentDetails]"
            If Not DT.SelectFill(sSQL, "PendingPaymentDetails", mDS, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            rows = mDS.Tables("OpenItems").Select("", "")
            For i As Integer = 0 To rows.Length - 1
                row = New System.Windows.Forms.DataGridViewRow
                ' Transfer rows carry their PaymentID (0 when null) in Tag; payment rows carry no
                ' tag.
                row.Tag = xNullFunctions.iNull(rows(i).Item("PaymentID"), 0, True)
                row.CreateCells(dgPendingTransfers, LoadPendingTransferDGR(rows(i)))
                dgPendingTransfers.Rows.Add(row)
            Next
            For Each dr As DataRow In mDS.Tables("PendingPayments").Rows
                row = New System.Windows.Forms.DataGridViewRow
                row.CreateCells(dgPendingPayments, LoadPendingPaymentDGR(dr))
                dgPendingPayments.Rows.Add(row)
            Next

            ' Starts with nothing selected, so Open and Edit do nothing until the user picks a
            ' row.
            dgMain.ClearSelection()

        Catch ex As Exception
            ' Any exception during loading is shown and the grids keep whatever rows were added
            ' before it.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

End Class
