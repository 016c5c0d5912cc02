' A dialog for creating or editing a billing record. LoadForm stores the client ID and,
' optionally, an existing record, then fills every lookup from stored procedures or fixed lists,
' copies the record's values into the editors and applies role permissions. Saving, from the
' toolbar or the button, validates the editors, writes their values back into the record (creating
' one if none was passed), and sets DialogResult to OK when Save succeeds. Choosing a billing type
' lists the clients whose linked billing types include it, using the client list loaded up front.
Imports AlmeVo.Enums
Imports AlmeVo
Imports DataCore
Imports DevExpress.XtraBars

Public Class frmMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Record shown on the form. It is Nothing for a new record until SaveBillingRecord builds one;
    ''' BillingRecord returns it to the caller afterwards.
    ''' </summary>
    Private mCurBR As MCBClasses.MCBBillingRecord
    Private mbIsReadOnly As Boolean = True
    Private bIsEligible As Boolean = False
    Private NotEligibleReason As String = ""
    Private mState As ObjectStates = ObjectStates.fos_Uninitialized
    ''' <summary>
    ''' Cleared only after every lookup is filled and the record's values are copied in.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bIsOneTime As Boolean
    Private arAddedCols As New ArrayList
    Private mManualDate As Boolean = False
    ''' <summary>
    ''' Passed to the posting code, cost center and transaction account procedures, so it must be
    ''' set before those lookups load.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' One entry per client; each entry's Tag holds a List(Of Integer) of that client's billing
    ''' type IDs, which cmbBillingType_EditValueChanged reads.
    ''' </summary>
    Private mARClients As List(Of SharedObjects.ComboObj)
#Region "Delegates"
    Private Delegate Sub DEL_AddDGRow(ByVal dg As System.Windows.Forms.DataGridView, ByVal dgvr As DataGridViewRow)
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As System.Windows.Forms.DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
    Private Delegate Sub DEL_UpdateDG(ByVal dg As System.Windows.Forms.DataGridView)
    Private Delegate Function DEL_GetComboBoxSelectedIndex(ByVal cmb As ControlsLib.BMComboBox) As Integer
#End Region

    Private arhiddencolumns As ArrayList
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        mState = ObjectStates.fos_Uninitialized

    End Sub
    ''' <summary>
    ''' Entry point for a new record: mCurBR stays Nothing, so the editors keep the defaults
    ''' SetComboDataSource gives them.
    ''' </summary>
    Public Sub LoadForm(ByVal iclientid As Integer)
        mClientID = iclientid
        LoadThisToolbox()
    End Sub
    ''' <summary>
    ''' The passed record object is the one edited and saved, so the caller sees the form's changes
    ''' on it.
    ''' </summary>
    Public Sub LoadForm(ByRef br As MCBClasses.MCBBillingRecord, ByVal bEditable As Boolean, ByVal iclientid As Integer)
        mClientID = iclientid
        mCurBR = br
        LoadThisToolbox()
    End Sub
    Public ReadOnly Property BillingRecord() As MCBClasses.MCBBillingRecord
        Get
            Return mCurBR
        End Get
    End Property
    Public WriteOnly Property IsOneTime() As Boolean
        Set(ByVal value As Boolean)
            bIsOneTime = value
        End Set
    End Property
    ''' <summary>
    ''' Each lookup must be filled before the record's values are assigned, because
    ''' SetComboDataSource resets EditValue to 0. The client list is loaded before cmbBillingType is
    ''' set, so the EditValueChanged handler can fill the client list box.
    ''' </summary>
    Private Sub LoadThisToolbox()
        LoadCalcTypes()
        LoadCostCenters()
        LoadPostingCodes()
        LoadTransactionAccounts()
        LoadFrequencies()
        LoadPostingDays()
        LoadClientsAndBillingTypes()

        If mCurBR IsNot Nothing Then
            cmbBillingType.EditValue = mCurBR.BillingTypeID
            cmbPostingCode.EditValue = mCurBR.PostingCodeID
            cmbCostCenter.EditValue = mCurBR.CostCenterID
            cmbFrequency.EditValue = mCurBR.Frequency
            cmbPostingDays.EditValue = mCurBR.PostingDay
            cmbTAcct.EditValue = mCurBR.TAcctID
            txtName.Text = mCurBR.Name
            txtDescription.Text = mCurBR.Description
            ' Appends the record's linked client IDs to mCurBR.ClientIDS.
            LoadClientIDS()
        End If

        bIsLoading = False

        LoadPermissions()

    End Sub
    ''' <summary>
    ''' Without the "Manage Billing Records" role property the form becomes read-only, though Select
    ''' All can still be allowed by the unit-assignment property. With it, bbiSave is enabled only
    ''' when mbIsReadOnly is False.
    ''' </summary>
    Private Sub LoadPermissions()
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Records", True) Then
            SetAsReadOnly()
            bbiSave.Enabled = False
            bbiSelectAll.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments")
            bbiClearAll.Enabled = False
            bbiEditSelections.Caption = "View Selections"
        Else
            If Not mbIsReadOnly Then
                bbiSave.Enabled = True
            End If
            bbiSelectAll.Enabled = True
            bbiClearAll.Enabled = True
            bbiEditSelections.Caption = "Edit Selections"
        End If
    End Sub
    Public Sub SetAsReadOnly()
        RecurseReadonlyControls(Me)
        btnSave.Visible = False
    End Sub
    ''' <summary>
    ''' Controls of a listed type are changed and not searched further. Any other control with
    ''' children is searched recursively, and leaf controls of other types are left as they are.
    ''' </summary>
    Private Sub RecurseReadonlyControls(ByVal topCTL As System.Windows.Forms.Control)
        For Each ctl As System.Windows.Forms.Control In topCTL.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                CType(ctl, System.Windows.Forms.TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is System.Windows.Forms.CheckBox Then
                CType(ctl, System.Windows.Forms.CheckBox).Enabled = False
            ElseIf TypeOf ctl Is System.Windows.Forms.RadioButton Then
                CType(ctl, System.Windows.Forms.RadioButton).Enabled = False
            ElseIf TypeOf ctl Is System.Windows.Forms.DateTimePicker Then
                CType(ctl, System.Windows.Forms.DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is System.Windows.Forms.CheckedListBox Then
                CType(ctl, System.Windows.Forms.CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is System.Windows.Forms.ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is System.Windows.Forms.DataGridView Then
                ' don't disable this, we still want sorting and other row-wise operations
            ElseIf TypeOf ctl Is System.Windows.Forms.ComboBox Then
                ctl.Enabled = False
            ElseIf ctl.Controls.Count > 0 Then
                RecurseReadonlyControls(ctl)
            Else
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the billing type lookup from table "BT"; its EditValue is then 0 until a record's
    ''' value is set.
    ''' </summary>
    Private Sub LoadCalcTypes()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC MCB_LoadBillingTypes"
        Globals.DT.SelectFill(strSQL, "BT", ds, strError)
        SetComboDataSource(ds.Tables("BT"), cmbBillingType, "BillingTypeName", "BillingTypeID")
    End Sub
    Private Sub LoadPostingCodes()

        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        ' The client ID is appended as the procedure's only argument.
        strSQL = "EXEC LoadPostingCodes " & mClientID
        Globals.DT.SelectFill(strSQL, "PC", ds, strError)
        SetComboDataSource(ds.Tables("PC"), cmbPostingCode, "PostingCode", "PostingCodeID")

    End Sub
    ''' <summary>
    ''' Binds the lookup, hides every column but the display field and hides the header and footer.
    ''' EditValue is reset to 0, so callers must assign a value afterwards. Drop-down height is the
    ''' row count capped at 7: 3 rows give 3 and 20 rows give 7.
    ''' </summary>
    Private Sub SetComboDataSource(ByVal dt As DataTable, ByVal cmb As DevExpress.XtraEditors.LookUpEdit, ByVal displaymember As String, ByVal valuemember As String)
        cmb.Properties.DataSource = dt
        cmb.Properties.DisplayMember = displaymember
        cmb.Properties.ValueMember = valuemember
        cmb.Properties.ForceInitialize()
        cmb.Properties.PopulateColumns()
        For Each col As DevExpress.XtraEditors.Controls.LookUpColumnInfo In cmb.Properties.Columns
            If Not col.FieldName = cmb.Properties.DisplayMember Then
                col.Visible = False
            End If
        Next
        cmb.Properties.ShowHeader = False
        cmb.Properties.ShowFooter = False
        cmb.EditValue = 0
        If dt.Rows.Count < 7 Then
            cmb.Properties.DropDownRows = dt.Rows.Count
        Else
            cmb.Properties.DropDownRows = 7
        End If
    End Sub
    ''' <summary>
    ''' Same binding as the DataTable overload, for lists of objects. The drop-down height comes
    ''' from the list count, so the 31 posting days show 7 rows.
    ''' </summary>
    Private Sub SetComboDataSource(ByVal dt As ArrayList, ByVal cmb As DevExpress.XtraEditors.LookUpEdit, ByVal displaymember As String, ByVal valuemember As String)
        cmb.Properties.DataSource = dt
        cmb.Properties.DisplayMember = displaymember
        cmb.Properties.ValueMember = valuemember
        cmb.Properties.ForceInitialize()
        cmb.Properties.PopulateColumns()
        For Each col As DevExpress.XtraEditors.Controls.LookUpColumnInfo In cmb.Properties.Columns
            If Not col.FieldName = cmb.Properties.DisplayMember Then
                col.Visible = False
            End If
        Next
        cmb.Properties.ShowHeader = False
        cmb.Properties.ShowFooter = False
        cmb.EditValue = 0
        If dt.Count < 7 Then
            cmb.Properties.DropDownRows = dt.Count
        Else
            cmb.Properties.DropDownRows = 7
        End If
    End Sub
    Private Sub LoadTransactionAccounts()

        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""
        ' Passed as the procedure's second argument after the client ID.
        Dim taType As Integer = 1
        strSQL = "EXEC LoadClientTransactionAccounts " & mClientID & ", " & taType
        Globals.DT.SelectFill(strSQL, "TA", ds, strError)
        Dim r As DataRow
        Dim ta As Common_Objects.TransactionAccount

        'load the combo
        Dim dt As New ArrayList
        ' Only accounts with a non-deleted link are offered. A row with LinkID 5 and LinkIsDeleted
        ' false is listed, while LinkID 0, or a deleted link, is skipped.
        For Each r In ds.Tables("TA").Rows
            ta = New Common_Objects.TransactionAccount(r)
            ' IsDefault is recorded on the object but does not choose the initial selection;
            ' EditValue stays 0.
            ta.IsDefault = xNullFunctions.bNull(r("IsDefault"), 0, True)
            ta.IsLinked = xNullFunctions.iNull(r("LinkID"), 0, True) > 0 And (Not xNullFunctions.bNull(r("LinkIsDeleted"), 0, True))
            If ta.IsLinked Then
                dt.Add(ta)
            End If
        Next

        SetComboDataSource(dt, cmbTAcct, "TAcctName", "TAcctID")
    End Sub

    Private Sub LoadCostCenters()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""
        Dim r As DataRow
        Dim li As Common_Objects.ListItem


        strSQL = "EXEC LoadCostCenters " & mClientID
        Globals.DT.SelectFill(strSQL, "CC", ds, strError)

        Dim dt As New ArrayList

        'blank val
        li = New Common_Objects.ListItem("", 0)
        ' Blank first entry with value 0, so "no cost center" matches the default EditValue of 0
        ' and can be picked again.
        dt.Add(li)

        For Each r In ds.Tables("CC").Rows
            ' Text is "number - name" only when the number is positive: number 12 with name "Ops"
            ' gives "12 - Ops", and number 0 gives just "Ops".
            li = New Common_Objects.ListItem(IIf(xNullFunctions.iNull(r("CostCenterNumber")) > 0, xNullFunctions.iNull(r("CostCenterNumber")) & " - ", "") & xNullFunctions.sNull(r("CostCenterName")), xNullFunctions.iNull(r("CostCenterID")))
            dt.Add(li)
        Next

        SetComboDataSource(dt, cmbCostCenter, "Text", "Value")
    End Sub
    Private Sub LoadFrequencies()
        Dim dt As New ArrayList
        ' IDs are not in display order. Because SetComboDataSource sets EditValue to 0, a new
        ' record starts on Monthly rather than Daily.
        dt.Add(New SharedObjects.ComboObj(4, "Daily"))
        dt.Add(New SharedObjects.ComboObj(0, "Monthly"))
        dt.Add(New SharedObjects.ComboObj(1, "Quarterly"))
        dt.Add(New SharedObjects.ComboObj(2, "Semi-Annually"))
        dt.Add(New SharedObjects.ComboObj(3, "Annually"))

        SetComboDataSource(dt, cmbFrequency, "Text", "ID")
    End Sub
    Private Sub LoadPostingDays()
        Dim dt As New ArrayList
        ' Days 1 to 31 for every frequency; there is no 0 entry, so a new record shows no day
        ' until one is chosen.
        For n As Integer = 1 To 31
            dt.Add(New SharedObjects.ComboObj(n, n.ToString()))
        Next

        SetComboDataSource(dt, cmbPostingDays, "Text", "ID")
    End Sub
    Private Sub LoadClientsAndBillingTypes()
        Dim ds As New DataSet
        Dim dr As DataRow
        Dim strError As String = ""

        mARClients = New List(Of SharedObjects.ComboObj)
        ' The procedure returns two result sets: table "C" with clients, and the second table with
        ' client and billing type pairs.
        Globals.DT.ExecuteSPFill("[MCB_LoadClientsAndBilling]", "C", ds, strError)

        For Each dr In ds.Tables("C").Rows
            Dim c As New SharedObjects.ComboObj(xNullFunctions.iNull(dr.Item("ClientID"), 0, True), xNullFunctions.sNull(dr.Item("ClientName"), , True))
            Dim l As New List(Of Integer)
            ' Selects the pairs for this client; a null ID is replaced by 1 before filtering.
            For Each dr2 As DataRow In ds.Tables(1).Select("ClientID = " & xNullFunctions.iNull(c.ID, 1, True))
                l.Add(xNullFunctions.iNull(dr2.Item("BillingTypeID"), 0, True))
            Next
            c.Tag = l
            mARClients.Add(c)
        Next

    End Sub
    Private Sub LoadClientIDS()
        If mCurBR IsNot Nothing Then
            Dim ds As New DataSet
            Dim loadError As String = ""
            ' Each returned row adds one client ID to the record's list; the list is not cleared
            ' first.
            Globals.DT.SelectFill("EXEC [MCB_LoadClientMCBLinks] " & xNullFunctions.iNull(mCurBR.BillingRecordID, True), "CID", ds, loadError)

            For Each dr As DataRow In ds.Tables("CID").Rows


                mCurBR.ClientIDS.Add(xNullFunctions.iNull(dr.Item("CLientID"), , True))

            Next

        End If
    End Sub
    Private Sub cboAssets_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub bbiSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        SaveStuff()
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveStuff()
    End Sub
    Private Sub SaveStuff()

        ' Nothing is written to the record unless every check passes.
        If Not ValidateForm() Then Return
        SaveBillingRecord(False)

    End Sub
    ''' <summary>
    ''' Checks run in order and only the first failing one shows a message. The name is required
    ''' only while txtName is enabled, and the posting day only while its lookup is enabled. Cost
    ''' center and frequency are not checked, so 0 can be saved for them.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        If Me.txtName.Text.Trim = "" And txtName.Enabled Then
            MsgBox("Please enter a name for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Me.txtName.Focus()
            Return False
        ElseIf Me.cmbPostingCode.EditValue = 0 Then
            MsgBox("Please select a posting code for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf Me.cmbTAcct.EditValue = 0 Then
            MsgBox("Please select a transaction account for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf Me.cmbPostingCode.EditValue = 0 Then
            MsgBox("Please select a posting code for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf Me.cmbBillingType.EditValue = 0 Then
            MsgBox("Please select a billing type for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf Me.cmbPostingDays.EditValue = 0 And cmbPostingDays.Enabled Then
            MsgBox("Please select the posting day for this billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The record is created with the shared connection settings and the current user only when
    ''' saving a new one, so a failed Save keeps that instance for the next attempt.
    ''' </summary>
    Private Sub SaveBillingRecord(ByVal bSuppressClose As Boolean)
        If mCurBR Is Nothing Then
            mCurBR = New MCBClasses.MCBBillingRecord(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        End If

        ' A blank description takes the name: name "Rent" with an empty description saves "Rent"
        ' as both.
        If Me.txtDescription.Text.Trim = "" Then
            Me.txtDescription.Text = Me.txtName.Text
        End If

        mCurBR.BillingTypeID = Me.cmbBillingType.EditValue
        mCurBR.CostCenterID = Me.cmbCostCenter.EditValue
        mCurBR.Description = Me.txtDescription.Text
        mCurBR.Frequency = cmbFrequency.EditValue
        mCurBR.Name = Me.txtName.Text
        mCurBR.PostingCodeID = cmbPostingCode.EditValue
        mCurBR.PostingDay = cmbPostingDays.EditValue
        mCurBR.TAcctID = cmbTAcct.EditValue

        Dim strError As String = ""

        ' On failure Save fills strError, which is shown and leaves the dialog open.
        If mCurBR.Save(strError) Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub cboPostingCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' On a posting code change the cost center is cleared, then set to the CostCenterID of the
        ' chosen posting code's row when a row is found.
        If cmbPostingCode.EditValue <> 0 Then

            cmbCostCenter.EditValue = 0
            Dim dr As DataRow = cmbPostingCode.GetSelectedDataRow
            If dr IsNot Nothing Then

                Dim ccid As Integer = dr.Item("CostCenterID")
                cmbCostCenter.EditValue = ccid

            End If
        End If
    End Sub
    Private Sub tsbViewRunHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub frmBillingRecord_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the form background with a gradient over the client area on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub dgMain_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

#Region "Threadsafe methods"
    ''' <summary>
    ''' When called off the UI thread, it re-enters itself through Me.Invoke, which blocks until the
    ''' UI thread runs it. The same pattern is used by the other methods in this region.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub
    Private Sub UpdateDG_THREADSAFE(ByVal dg As DataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_UpdateDG(AddressOf UpdateDG_THREADSAFE)
            Me.Invoke(d, New Object() {dg})
        Else
            ' Resumes layout and then forces a redraw and an immediate paint of the grid.
            dg.ResumeLayout()
            dg.Refresh()
            dg.Update()
        End If
    End Sub
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If
    End Sub
    Private Function GetComboBoxSelectedIndex_THREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Integer
        If cmb.InvokeRequired Then
            Dim d As New DEL_GetComboBoxSelectedIndex(AddressOf GetComboBoxSelectedIndex_THREADSAFE)
            ' The delegate's result comes back as Object and is converted to the index.
            Return CInt(Me.Invoke(d, New Object() {cmb}))
        Else
            Return cmb.SelectedIndex
        End If
    End Function
#End Region
    Private Sub cmbBillingTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds the client list on every change. With type 3, a client tagged {1, 3} is listed and
    ''' one tagged {2} is not. Before mARClients is loaded the list stays empty, and any exception
    ''' is swallowed, leaving whatever was added so far.
    ''' </summary>
    Private Sub cmbBillingType_EditValueChanged(sender As Object, e As EventArgs) Handles cmbBillingType.EditValueChanged
        ListBoxControl1.Items.Clear()
        Try
            If mARClients IsNot Nothing Then
                Dim billingTypeId As Integer = cmbBillingType.EditValue
                For Each c As SharedObjects.ComboObj In mARClients
                    If DirectCast(c.Tag, List(Of Integer)).Contains(billingTypeId) _
                        Then
                        ListBoxControl1.Items.Add((c))
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
