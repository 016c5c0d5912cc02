' Lists credit memos for vendors, employees or other payees in a grid. When opened for one client
' and payee, it also lets the user pick credits and amounts to apply. LoadDataset fills one
' DataSet with the credits plus lookup tables, the load handler fills the filter combos from those
' tables, and the shared selection handler queries the Credits table and rebuilds grid rows
' through LoadDGR. Each grid row keeps its source DataRow in Tag, which the edit, void and apply
' paths read back. In apply mode, btnApply collects VendorCreditApplication objects that the
' caller reads through CreditApplications.
Imports System.Data.OleDb
Imports System.Reflection
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.Enums
Imports APClasses
Imports LoggingService

''' <summary>
''' Every handler and helper here wraps its body the same way: MethodTimeLogger.Enter on entry, a
''' Stopwatch timing the call, Fault then rethrow on an exception, and Log of the elapsed
''' milliseconds in Finally, so timing is recorded even when the method fails or exits early.
''' </summary>
Public Class frmVendorCredits

	''' <summary>
	''' Holds the tables Credits, Clients, Vendors, Emp and OtherPayees; it is rebuilt by
	''' LoadDataset and is the only source the filter handler queries, so grid rows mirror its
	''' Credits rows.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' True while the load handler fills the combos and sets the payee radio button, so the shared
	''' selection handler ignores the change events those steps raise.
	''' </summary>
	Private mBLoading As Boolean = False
	''' <summary>
	''' Zero means no fixed client. With a payee ID above zero it switches the form into apply mode.
	''' On its own it enables checkbox toggling in dgCredits_CellClick and fixes the client in the
	''' credit dialogs.
	''' </summary>
	Private mClientID As Integer = 0
	Private mPayeeID As Integer = 0
	Private mPayeeType As ObjectTypes = ObjectTypes.Vendors
	''' <summary>
	''' Built anew on each Apply click and returned through CreditApplications; stays Nothing until
	''' Apply has run.
	''' </summary>
	Private mARSelectedCreditApplications As ArrayList = Nothing

	''' <summary>
	''' Opens the form for one client and payee; IDs above zero for both select apply mode in the
	''' load handler, where the list is fixed to that client and payee.
	''' </summary>
	Public Sub New(ByVal clientID As Integer, ByVal PayeeID As Integer, ByVal PayeeType As ObjectTypes)
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = clientID
		mPayeeID = PayeeID
		mPayeeType = PayeeType
		' Shown here and again in the load handler when both IDs are above zero; the parameterless
		' constructor hides it.
		Me.btnApply.Visible = True

	End Sub

	''' <summary>
	''' Opens the form in browse mode: with client and payee IDs left at zero, LoadDataset loads
	''' credits by the current user's ID and the filters stay enabled.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Me.Icon = SharedObjects.Globals.Favicon
		Me.btnApply.Visible = False

	End Sub

    ''' <summary>
    ''' Typed as Object but holds the ArrayList of VendorCreditApplication items built by
    ''' btnApply_Click; it is Nothing before any Apply click, so read it after the dialog returns
    ''' OK.
    ''' </summary>
    Public ReadOnly Property CreditApplications() As Object
        Get
            Return mARSelectedCreditApplications
        End Get
    End Property

	''' <summary>
	''' Fills mDS through stored procedures and returns False with erMsg set on the first failed
	''' fill, so later tables are not loaded. Exceptions inside are also turned into a False result
	''' carrying the exception message rather than raised.
	''' </summary>
	Private Function LoadDataset(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {erMsg}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                Dim strSQL As String = ""
                mDS = New DataSet

                ' Apply mode loads only the credits for the given client, payee and payee type.
                ' Otherwise credits are loaded by the current user's ID, and the filter combos
                ' narrow them locally.
                If (mClientID > 0) And (mPayeeID > 0) Then

                    ' The parameters are gathered in an ArrayList and converted to a typed
                    ' OleDbParameter array; their order follows @ClientID, @PayeeID, @PayeeType.
                    Dim paramArr As OleDbParameter() = New ArrayList From {
                    BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Integer, mPayeeID, "@PayeeID", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Integer, mPayeeType, "@PayeeType", ParameterDirection.Input, 0)
                }.ToArray(GetType(OleDbParameter))

                    ' Each fill targets a named table in mDS. The names used here (Credits,
                    ' Clients, Vendors, Emp, OtherPayees) are the ones the load and filter
                    ' handlers read, so renaming one breaks them.
                    If Not Globals.DT.ExecuteSPFill("[LoadSpecificVendorInvoiceCredits]", paramArr, "Credits", mDS, erMsg) Then Return False
                Else
                    Dim paramArr As OleDbParameter() = New ArrayList From {
                    BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                    }.ToArray(GetType(OleDbParameter))

                    If Not Globals.DT.ExecuteSPFill("[LoadAllVendorInvoiceCredits]", paramArr, "Credits", mDS, erMsg) Then Return False
                End If

                Dim obeParamArr As OleDbParameter() = New ArrayList From {
                    BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                    }.ToArray(GetType(OleDbParameter))
                ' The client list for the combo comes from the clients assigned to the current
                ' user, in both modes.
                If Not Globals.DT.ExecuteSPFill("LoadAllAssignedClients", obeParamArr, "Clients", mDS, erMsg) Then Return False

                obeParamArr = New ArrayList From {
                    BuildParam.BuildParam(OleDbType.Integer, -1, "@DataItemType", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Integer, 0, "@ID", ParameterDirection.Input, 0)
                    }.ToArray(GetType(OleDbParameter))

                ' Vendor lookup rows must carry VendorID and CompanyName, which the load handler
                ' reads for the vendor combo.
                If Not Globals.DT.ExecuteSPFill("LoadVendorsShort", obeParamArr, "Vendors", mDS, erMsg) Then Return False

                ' Employees and other payees are loaded with plain EXEC statements through
                ' SelectFill, with no parameters passed.
                strSQL = "EXEC LoadEmployees"
                If Not Globals.DT.SelectFill(strSQL, "Emp", mDS, erMsg) Then Return False

                strSQL = "EXEC LoadAllOtherPayees"
                If Not Globals.DT.SelectFill(strSQL, "OtherPayees", mDS, erMsg) Then Return False

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

	End Function

	''' <summary>
	''' Builds a grid row from a credit DataRow by position. CreateCells assigns the values in the
	''' order of dgCredits' columns, so this list must match the column order that UpdateDGR uses by
	''' name: selected, amount to apply, client, payee, description, amount, applied, date,
	''' reference, GL account, posted flag, post date.
	''' </summary>
	Private Function LoadDGR(ByRef dr As DataRow) As DataGridViewRow
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {dr}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            Dim aValues As Object()
            Dim alValues As New ArrayList
            Dim dgr As New DataGridViewRow
            Dim tempDate As Date
            ' The selection checkbox starts cleared; NewCredit and EditCredit set it afterwards
            ' when the column is visible.
            alValues.Add(False)
            ' Amount to apply defaults to what is left on the credit: Amount 500 with
            ' AppliedAmount 120 gives 380, shown as currency with two decimals.
            alValues.Add(FormatCurrency((xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing)), 2))
            alValues.Add(xNullFunctions.sNull(dr("ClientName"), 0, True))
            alValues.Add(xNullFunctions.sNull(dr("PayeeName"), 0, True))
            alValues.Add(xNullFunctions.sNull(dr("Description"), 0, True))
            alValues.Add(FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2))
            alValues.Add(FormatCurrency(xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing), 2))
            ' Dates pass through a Date variable so ToShortDateString formats them in the current
            ' culture.
            tempDate = xNullFunctions.dNull(dr("EntryDate"), 0, True)
            alValues.Add(tempDate.ToShortDateString)
            alValues.Add(xNullFunctions.sNull(dr("RefNumber"), 0, True))
            alValues.Add(xNullFunctions.sNull(dr("ExpenseGLAccount"), 0, True))
            alValues.Add(xNullFunctions.bNull(dr("PostToGL"), 0, True))
            tempDate = xNullFunctions.dNull(dr("PostToGLDate"), 0, True)
            alValues.Add(tempDate.ToShortDateString)

            aValues = alValues.ToArray(GetType(Object))
            dgr.CreateCells(dgCredits, aValues)
            ' Tag keeps the source DataRow, which EditCredit, VoidCredit and btnApply_Click read
            ' back to reach the credit's ID and amounts.
            dgr.Tag = dr

            Return dgr

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Function

    ''' <summary>
    ''' Rewrites an existing grid row from its DataRow by column name after an edit, with the same
    ''' values and formats as LoadDGR. It clears the selection checkbox, so callers in apply mode
    ''' set it again.
    ''' </summary>
    Private Sub UpdateDGR(ByRef dgr As DataGridViewRow, ByVal dr As DataRow)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {dgr, dr}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            dgr.Cells(colSelected.Index).Value = False
            ' Recomputes the remaining amount from the edited row, e.g. Amount 500 and
            ' AppliedAmount 200 give 300.
            dgr.Cells(colAmountToApply.Index).Value = FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing), 2)
            dgr.Cells(colClient.Index).Value = xNullFunctions.sNull(dr("ClientName"), 0, True)
            dgr.Cells(colVendor.Index).Value = xNullFunctions.sNull(dr("PayeeName"), 0, True)
            dgr.Cells(colDescription.Index).Value = xNullFunctions.sNull(dr("Description"), 0, True)
            dgr.Cells(colAmount.Index).Value = FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing), 2)
            dgr.Cells(colAppliedAmount.Index).Value = FormatCurrency(xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing), 2)
            dgr.Cells(colMemoDate.Index).Value = CDate(xNullFunctions.dNull(dr("EntryDate"), 0, True)).ToShortDateString
            dgr.Cells(colRefNum.Index).Value = xNullFunctions.sNull(dr("RefNumber"), 0, True)
            dgr.Cells(colGLAccount.Index).Value = xNullFunctions.sNull(dr("ExpenseGLAccount"), 0, True)
            dgr.Cells(colGLPosted.Index).Value = xNullFunctions.bNull(dr("PostToGL"), 0, True)
            dgr.Cells(colGLPostDate.Index).Value = CDate(xNullFunctions.dNull(dr("PostToGLDate"), 0, True)).ToShortDateString

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the credit dialog for a new credit prefilled with this form's client and payee. It
    ''' then mirrors the returned credit into a new Credits row and grid row without reloading from
    ''' the database.
    ''' </summary>
    Private Sub NewCredit()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim frm As frmVendorCredit
        Dim dr As DataRow
        Dim vendorCredit As VendorCreditMemo
        Dim dgr As DataGridViewRow

        Try
            ' The last argument is True only when the form has a fixed client.
            frm = New frmVendorCredit(SharedObjects.Globals.gUsr, mClientID, mPayeeID, mPayeeType, IIf(mClientID > 0, True, False))
            If frm.ShowDialog() = DialogResult.OK Then
                dr = mDS.Tables("Credits").NewRow
                vendorCredit = frm.VendorCredit
                dr("VendorCreditID") = vendorCredit.ID
                dr("DebitGLAccountID") = vendorCredit.DebitGLAccountID
                dr("CreditGLAccountID") = vendorCredit.CreditGLAccountID
                dr("GLTransactionID") = vendorCredit.GLTransactionID
                dr("Is1099Item") = vendorCredit.Is1099Item
                dr("CostCenterID") = vendorCredit.CostCenterID
                dr("ApBasis") = vendorCredit.APBasis
                dr("ClientID") = vendorCredit.ClientID
                dr("PayeeID") = vendorCredit.PayeeID
                dr("PayeeType") = vendorCredit.PayeeType
                dr("Amount") = vendorCredit.Amount
                ' A new credit has nothing applied, so AppliedAmount is zero and OpenBalance
                ' equals Amount. A positive amount therefore keeps it visible under the
                ' OpenBalance > 0 filter.
                dr("AppliedAmount") = 0
                dr("ClientName") = vendorCredit.ClientName
                dr("PayeeName") = vendorCredit.PayeeName
                dr("Description") = vendorCredit.Description
                dr("EntryDate") = vendorCredit.EntryDate
                dr("RefNumber") = vendorCredit.RefNumber
                dr("ExpenseGLAccount") = vendorCredit.ExpenseGLAccount
                dr("PostToGL") = vendorCredit.PostedToGL
                dr("PostToGLDate") = vendorCredit.PostToGLDate
                dr("OpenBalance") = vendorCredit.Amount
                mDS.Tables("Credits").Rows.Add(dr)

                ' AcceptChanges marks the added row unchanged, so the table holds no pending
                ' edits.
                mDS.Tables("Credits").AcceptChanges()

                dgr = LoadDGR(dr)

                ' In apply mode the new credit is preselected with its whole amount, since nothing
                ' has been applied to it yet.
                If Me.colSelected.Visible Then
                    dgr.Cells(Me.colSelected.Index).Value = True
                    dgr.Cells(Me.colAmountToApply.Index).Value = FormatCurrency(vendorCredit.Amount, 2)
                End If

                ' The row is added to the grid directly, whether or not it matches the current
                ' filter; the next filter change rebuilds the grid from the table.
                dgCredits.Rows.Add(dgr)

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the first selected grid row's credit in the credit dialog. OK copies the edited fields
    ''' back into the same DataRow and grid row, and Abort removes the credit from both. Any other
    ''' result leaves everything unchanged.
    ''' </summary>
    Private Sub EditCredit()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim dgr As DataGridViewRow
        Dim dr As DataRow
        Dim vendorCredit As VendorCreditMemo
        Dim frm As frmVendorCredit
        Dim res As DialogResult

        Try
            If dgCredits.SelectedRows.Count > 0 Then
                dgr = dgCredits.SelectedRows(0)
                dr = CType(dgr.Tag, DataRow)
                vendorCredit = New VendorCreditMemo(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                frm = New frmVendorCredit(vendorCredit, SharedObjects.Globals.gUsr, IIf(mClientID > 0, True, False))
                res = frm.ShowDialog
                If res = DialogResult.OK Then
                    vendorCredit = frm.VendorCredit
                    dr("DebitGLAccountID") = vendorCredit.DebitGLAccountID
                    dr("CreditGLAccountID") = vendorCredit.CreditGLAccountID
                    dr("GLTransactionID") = vendorCredit.GLTransactionID
                    dr("Is1099Item") = vendorCredit.Is1099Item
                    dr("CostCenterID") = vendorCredit.CostCenterID
                    dr("ApBasis") = vendorCredit.APBasis
                    dr("ClientID") = vendorCredit.ClientID
                    dr("PayeeID") = vendorCredit.PayeeID
                    dr("PayeeType") = vendorCredit.PayeeType
                    dr("Amount") = vendorCredit.Amount
                    dr("AppliedAmount") = vendorCredit.AppliedAmount
                    dr("ClientName") = vendorCredit.ClientName
                    dr("PayeeName") = vendorCredit.PayeeName
                    dr("Description") = vendorCredit.Description
                    dr("EntryDate") = vendorCredit.EntryDate
                    dr("RefNumber") = vendorCredit.RefNumber
                    dr("ExpenseGLAccount") = vendorCredit.ExpenseGLAccount
                    dr("PostToGL") = vendorCredit.PostedToGL
                    dr("PostToGLDate") = vendorCredit.PostToGLDate

                    ' The edited row is accepted at once so mDS keeps no pending changes;
                    ' UpdateDGR then refreshes the visible cells.
                    mDS.Tables("Credits").AcceptChanges()
                    UpdateDGR(dgr, dr)
                    If Me.colSelected.Visible Then
                        dgr.Cells(Me.colSelected.Index).Value = True
                        ' Reselected with the remaining amount, e.g. Amount 500 with 150 applied
                        ' gives 350.
                        dgr.Cells(Me.colAmountToApply.Index).Value = FormatCurrency(vendorCredit.Amount - vendorCredit.AppliedAmount, 2)
                    End If
                ElseIf res = DialogResult.Abort Then
                    dr.Delete()
                    mDS.Tables("Credits").AcceptChanges()
                    dgCredits.Rows.Remove(dgr)
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Voids the first selected credit after two checks: credits with any amount applied are
    ''' refused, and the user must confirm. Only a successful VoidCredit call removes the row from
    ''' the grid and from Credits.
    ''' </summary>
    Private Sub VoidCredit()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim dgr As DataGridViewRow
        Dim dr As DataRow
        Dim vendorCredit As VendorCreditMemo
        Dim erMsg As String

        Try
            If dgCredits.SelectedRows.Count > 0 Then
                dgr = dgCredits.SelectedRows(0)
                dr = CType(dgr.Tag, DataRow)
                vendorCredit = New VendorCreditMemo(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                ' Even a partly applied credit is blocked here; the message shows for any
                ' AppliedAmount above zero.
                If vendorCredit.AppliedAmount > 0 Then
                    MsgBox("This credit cannot be voided, it is applied to an existing invoice.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                If MsgBox("Are you sure that you wish to VOID this vendor credit?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then Exit Sub
                erMsg = ""
                If Not vendorCredit.VoidCredit(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                dgCredits.Rows.Remove(dgr)
                ' The table row is reached through the removed grid row's Tag, which still holds
                ' it.
                mDS.Tables("Credits").Rows.Remove(CType(dgr.Tag, DataRow))
                mDS.Tables("Credits").AcceptChanges()
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the form opens: it loads data and fills the combos. It then sets selections that
    ''' trigger the filter handler and, in apply mode, locks the filters to the given client and
    ''' payee.
    ''' </summary>
    Private Sub frmVendorCredits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim erMsg As String
        Dim cmbo, cmboClient, cmboVendor, cmboEmployee, cmboOtherPayee As ComboObj

        Try
            ' A frmMessage dialog is shown modally before anything loads, so loading waits until
            ' the user closes it.
            Dim frmMsg As New frmMessage : frmMsg.ShowDialog()

            ' The grid is made editable so amounts to apply can be typed; Application.DoEvents
            ' lets the wait cursor appear before the database calls.
            dgCredits.ReadOnly = False
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            erMsg = ""
            ' On load failure the error is shown and the form closes without filling any combo.
            If Not LoadDataset(erMsg) Then
                Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Me.Close()
                Exit Sub
            End If
            Me.SuspendLayout()
            ' Setting the radio button below raises its CheckedChanged handler, which calls the
            ' filter handler; mBLoading makes that call do nothing until the combos are filled.
            mBLoading = True

            If mPayeeType = ObjectTypes.Vendors Then
                Me.rdoVendors.Checked = True
            ElseIf mPayeeType = ObjectTypes.Employees Then
                Me.rdoEmployees.Checked = True
            ElseIf mPayeeType = ObjectTypes.OtherPayees Then
                Me.rdoOtherpayess.Checked = True
            End If

            ' These remember the combo entries matching the constructor's IDs; they stay Nothing
            ' when no entry matches, and then no selection is forced.
            cmboClient = Nothing
            cmboVendor = Nothing
            cmboEmployee = Nothing
            cmboOtherPayee = Nothing

            ' Each combo starts with an ID 0 entry; the filter handler treats ID 0 as no condition
            ' on that field.
            cmbo = New ComboObj(0, "<All Clients>")
            cmbClients.Items.Add(cmbo)

            For Each dr As DataRow In mDS.Tables("Clients").Rows
                cmbo = New ComboObj(xNullFunctions.iNull(dr("ClientID"), 0, True), xNullFunctions.sNull(dr("ClientName"), 0, True))
                cmbClients.Items.Add(cmbo)
                If cmbo.ID = mClientID Then
                    cmboClient = cmbo
                End If
            Next

            cmbo = New ComboObj(0, "<All Vendors>")
            cmbVendors.Items.Add(cmbo)

            For Each dr As DataRow In mDS.Tables("Vendors").Rows
                cmbo = New ComboObj(xNullFunctions.iNull(dr("VendorID"), 0, True), xNullFunctions.sNull(dr("CompanyName"), 0, True))
                cmbVendors.Items.Add(cmbo)
                ' A vendor entry is remembered only when the form's payee type is Vendors, so a
                ' payee ID is matched only against the list for its own type.
                If cmbo.ID = mPayeeID And mPayeeType = ObjectTypes.Vendors Then
                    cmboVendor = cmbo
                End If
            Next


            cmbo = New ComboObj(0, "<All Employees>")
            cmbEmployees.Items.Add(cmbo)

            For Each dr As DataRow In mDS.Tables("Emp").Rows
                ' Employee rows are wrapped in Employee objects to get the display name, and the
                ' object is kept on the combo entry.
                Dim tmpEmps As New Employee(dr, Nothing)
                cmbo = New ComboObj(tmpEmps.EmployeeID, tmpEmps.DisplayNameFL, tmpEmps)
                cmbEmployees.Items.Add(cmbo)
                If cmbo.ID = mPayeeID And mPayeeType = ObjectTypes.Employees Then
                    cmboEmployee = cmbo
                End If
            Next


            cmbo = New ComboObj(0, "<All Other Payees>")
            cmbOtherPayees.Items.Add(cmbo)

            For Each dr As DataRow In mDS.Tables("OtherPayees").Rows
                cmbo = New ComboObj(xNullFunctions.iNull(dr("PayeeID"), 0, True), xNullFunctions.sNull(dr("PayeeName"), 0, True))
                cmbOtherPayees.Items.Add(cmbo)
                If cmbo.ID = mPayeeID And mPayeeType = ObjectTypes.OtherPayees Then
                    cmboOtherPayee = cmbo
                End If
            Next

            ' Filtering is enabled again before the selections below, so each of those assignments
            ' re-runs the filter handler.
            mBLoading = False

            ' Clearing both selections makes the handler exit early on the intermediate changes
            ' below, so the grid is filled once both the client and payee selections exist.
            Me.cmbVendors.SelectedIndex = -1
            Me.cmbClients.SelectedIndex = -1
            If (mClientID > 0) And (mPayeeID > 0) Then
                If Not cmboClient Is Nothing Then
                    Me.cmbClients.SelectedItem = cmboClient
                End If

                If mPayeeType = ObjectTypes.Vendors Then
                    If Not cmboVendor Is Nothing Then Me.cmbVendors.SelectedItem = cmboVendor
                ElseIf mPayeeType = ObjectTypes.Employees Then
                    If Not cmboEmployee Is Nothing Then Me.cmbEmployees.SelectedItem = cmboEmployee
                ElseIf mPayeeType = ObjectTypes.OtherPayees Then
                    If Not cmboOtherPayee Is Nothing Then Me.cmbOtherPayees.SelectedItem = cmboOtherPayee
                End If

                ' Apply mode fixes the filters to one client and payee and hides the client and
                ' payee columns. It shows the selection and amount columns used by btnApply_Click.
                Me.cmbClients.Enabled = False
                Me.cmbVendors.Enabled = False
                Me.colClient.Visible = False
                Me.colVendor.Visible = False
                Me.cmbEmployees.Enabled = False
                Me.cmbOtherPayees.Enabled = False
                Me.rdoVendors.Enabled = False
                Me.rdoEmployees.Enabled = False
                Me.rdoOtherpayess.Enabled = False

                colSelected.Visible = True
                colAmountToApply.Visible = True
                Me.btnApply.Visible = True
            Else
                ' Browse mode starts on the all-clients and all-vendors entries; the client is set
                ' last, and that change fills the grid.
                Me.cmbVendors.SelectedIndex = 0
                Me.cmbClients.SelectedIndex = 0
            End If

            ' The employee and other-payee combos default to their ID 0 entry unless apply mode
            ' selected one; without a selection there, the filter handler exits when that radio
            ' button is checked.
            If Me.cmbEmployees.SelectedItem Is Nothing Then Me.cmbEmployees.SelectedIndex = 0
            If Me.cmbOtherPayees.SelectedItem Is Nothing Then Me.cmbOtherPayees.SelectedIndex = 0
            Cursor = Cursors.Default
            Application.DoEvents()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the four filter combos and called from the radio and show-closed handlers. It
    ''' builds a Select expression for the Credits table from the client, the checked payee type and
    ''' that type's payee combo, then rebuilds every grid row through LoadDGR.
    ''' </summary>
    Private Sub cmbClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClients.SelectedIndexChanged, cmbVendors.SelectedIndexChanged, cmbEmployees.SelectedIndexChanged, cmbOtherPayees.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim drs As DataRow()
        Dim dr As DataRow
        Dim ClientID, VendorID, EmployeeID, OtherPayeeID As Integer

        Try

            If Not mBLoading Then
                ' Each branch exits while its combos have no selection, which the load handler
                ' relies on during setup.
                If cmbClients.SelectedItem Is Nothing Then Exit Sub
                drs = Nothing
                ClientID = 0
                ClientID = CType(cmbClients.SelectedItem, ComboObj).ID
                If Me.rdoVendors.Checked Then
                    If cmbVendors.SelectedItem Is Nothing Then Exit Sub
                    VendorID = 0
                    VendorID = CType(cmbVendors.SelectedItem, ComboObj).ID
                    ' There are four cases per payee type: client and payee, client only, payee
                    ' only, or neither; an ID of 0 drops that condition.
                    If (ClientID > 0) And (VendorID > 0) Then
                        ' Example: client 12, vendor 7, closed credits hidden gives PayeeID = 7
                        ' AND PayeeType = (the Vendors enum value) AND ClientID = 12 AND
                        ' OpenBalance > 0; ticking chkShowClosed drops the last condition.
                        drs = mDS.Tables("Credits").Select("PayeeID = " & xNullFunctions.iNull(VendorID, 1, True) & " AND PayeeType = " & ObjectTypes.Vendors & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf ClientID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Vendors & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf VendorID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Vendors & " AND PayeeID = " & xNullFunctions.iNull(VendorID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    Else
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Vendors & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    End If
                ElseIf Me.rdoEmployees.Checked Then
                    If cmbEmployees.SelectedItem Is Nothing Then Exit Sub
                    EmployeeID = 0
                    EmployeeID = CType(cmbEmployees.SelectedItem, ComboObj).ID
                    If (ClientID > 0) And (EmployeeID > 0) Then
                        drs = mDS.Tables("Credits").Select("PayeeID = " & xNullFunctions.iNull(EmployeeID, 1, True) & " AND PayeeType = " & ObjectTypes.Employees & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf ClientID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Employees & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf EmployeeID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Employees & " AND PayeeID = " & xNullFunctions.iNull(EmployeeID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    Else
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.Employees & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    End If
                ElseIf Me.rdoOtherpayess.Checked Then
                    If cmbOtherPayees.SelectedItem Is Nothing Then Exit Sub
                    OtherPayeeID = 0
                    OtherPayeeID = CType(cmbOtherPayees.SelectedItem, ComboObj).ID
                    If (ClientID > 0) And (OtherPayeeID > 0) Then
                        drs = mDS.Tables("Credits").Select("PayeeID = " & xNullFunctions.iNull(OtherPayeeID, 1, True) & " AND PayeeType = " & ObjectTypes.OtherPayees & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf ClientID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.OtherPayees & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    ElseIf OtherPayeeID > 0 Then
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.OtherPayees & " AND PayeeID = " & xNullFunctions.iNull(OtherPayeeID, 1, True) & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    Else
                        drs = mDS.Tables("Credits").Select("PayeeType = " & ObjectTypes.OtherPayees & IIf(Me.chkShowClosed.Checked = True, "", " AND OpenBalance > 0"))
                    End If
                End If
                ' The grid is rebuilt from scratch, so checkboxes ticked and amounts typed before
                ' the filter change are lost.
                Me.dgCredits.Rows.Clear()
                For Each dr In drs
                    dgCredits.Rows.Add(LoadDGR(dr))
                Next
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' With a fixed client, a click on a data cell of the selection column flips its checkbox;
    ''' RowIndex -1 is the header.
    ''' </summary>
    Private Sub dgCredits_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCredits.CellClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim val As Boolean

        Try
            If mClientID > 0 Then
                If e.ColumnIndex = colSelected.Index AndAlso e.RowIndex > -1 Then
                    val = False
                    val = CBool(xNullFunctions.bNull(dgCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True))
                    dgCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Not val
                    ' Committing makes the toggled value readable from the cell at once, so
                    ' btnApply_Click sees the new state.
                    dgCredits.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a fresh list of credit applications from the ticked rows and closes the dialog with
    ''' OK. It stops on the first row whose amount exceeds what is left on that credit.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Dim dgr As DataGridViewRow
        Dim dr As DataRow
        Dim CreditApplication As VendorCreditApplication
        Dim strAmount As String

        Try
            Try
                mARSelectedCreditApplications = New ArrayList
                For Each dgr In dgCredits.Rows
                    If xNullFunctions.bNull(dgr.Cells(colSelected.Index).Value, 0, True) Then
                        dr = CType(dgr.Tag, DataRow)
                        CreditApplication = New VendorCreditApplication(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        ' The amount cell holds currency text, so the dollar sign is stripped
                        ' before converting. Text that still will not convert raises an exception
                        ' that the catch below shows, leaving the form open.
                        strAmount = CStr(dgr.Cells(colAmountToApply.Index).Value)
                        strAmount = strAmount.Replace("$", "")
                        strAmount = CDec(strAmount)
                        CreditApplication.AppliedAmount = CDec(strAmount)
                        CreditApplication.CreditMemoID = xNullFunctions.iNull(dr("VendorCreditID"), 0, True)
                        ' Rows with a zero amount are not added, so a ticked credit with nothing
                        ' to apply does not count toward the list.
                        If CDbl(strAmount) > 0 Then
                            mARSelectedCreditApplications.Add(CreditApplication)
                        End If
                        ' Example: Amount 500 and AppliedAmount 120 leave 380. Typing 400 fails
                        ' this check, the cell is reset to 380 and the method exits without
                        ' setting DialogResult.
                        If CreditApplication.AppliedAmount > (xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing)) Then
                            MsgBox("You are attempting to apply more money than the credit has available.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            dgr.Cells(colAmountToApply.Index).Value = FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) - xNullFunctions.decNull(dr("AppliedAmount"), 0, True, Nothing), 2)
                            Exit Sub
                        End If
                    End If
                Next
                ' If no ticked row has a positive amount, the form stays open with a message.
                If mARSelectedCreditApplications.Count = 0 Then
                    MsgBox("You have not selected any credits with available amounts to apply.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' Setting DialogResult closes the modal form and returns OK to the caller, which
                ' can then read CreditApplications.
                Me.DialogResult = DialogResult.OK

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Cancel closes the modal form without building any applications.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Re-runs the filter so the OpenBalance &gt; 0 condition is added or dropped.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowClosed.CheckedChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            cmbClients_SelectedIndexChanged(sender, e)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' When focus leaves the amount-to-apply cell, commits the edit and rewrites numeric text in
    ''' currency format, e.g. 250 becomes 250.00 with the currency symbol.
    ''' </summary>
    Private Sub dgCredits_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCredits.CellLeave
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            Try
                If e.ColumnIndex = colAmountToApply.Index Then
                    Me.dgCredits.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    Dim str As String
                    str = Me.dgCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                    ' Text already in currency form is left alone. Non-numeric text makes
                    ' FormatCurrency throw, which the empty catch ignores, so the text stays as
                    ' typed until btnApply_Click fails to convert it.
                    If str <> FormatCurrency(str, 2) Then
                        If IsNumeric(str) Then
                            Me.dgCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatCurrency(str, 2)
                            Me.dgCredits.EndEdit()
                        End If
                    End If
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Shows only the combo for the checked payee type, then re-runs the filter; the client combo
    ''' is shared by all types. A radio switch raises this for both the unchecked and the newly
    ''' checked button.
    ''' </summary>
    Private Sub rdoVendors_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoVendors.CheckedChanged, rdoEmployees.CheckedChanged, rdoOtherpayess.CheckedChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try

            cmbVendors.Visible = False
            cmbEmployees.Visible = False
            cmbOtherPayees.Visible = False
            If rdoVendors.Checked Then
                cmbVendors.Visible = True
            ElseIf rdoEmployees.Checked Then
                cmbEmployees.Visible = True
            ElseIf rdoOtherpayess.Checked Then
                cmbOtherPayees.Visible = True
            End If
            cmbClients_SelectedIndexChanged(sender, e)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Paints the gradient background over the client area on every repaint.
    ''' </summary>
    Private Sub frmVendorCredits_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Edit command from the bar menu; acts on the first selected grid row.
    ''' </summary>
    Private Sub tsCreditsEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsCreditsEdit.ItemClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew

        Try
            EditCredit()

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
