' Edits one ACH definition (bank routing and account details tied to a contact name) and its
' payment plans for a unit account. The caller runs LoadForm before showing the dialog; it fills
' the name list, then either builds a new definition with one default plan or copies a stored
' definition into the controls. bIsLoading stays True through that population so the shared change
' handler does not mark the definition dirty. Later control edits and plan edits move a Clean
' definition to Update, and Save writes controls back and persists only when the state is Insert
' or Update. Each grid row carries its plan in Tag, which the view, edit and delete handlers read
' back.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums

Public Class frmACH

#Region "Members"
    ''' <summary>
    ''' The definition being edited; LoadForm replaces it with a new Insert-state definition when
    ''' the caller passes Nothing.
    ''' </summary>
    Private mCurACHDef As ACHDefinition
    Private mCurUnitAccountID As Integer
    Private mClientID As Integer
    ''' <summary>
    ''' True until the end of LoadForm; the change handler ignores events while it is set.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Starts True and is set from bEditable in LoadForm; it drives control enabling and the plan
    ''' toolbar.
    ''' </summary>
    Private bReadOnly As Boolean = True
    ''' <summary>
    ''' Consumed on the first Activated event so the grid selection is cleared only once.
    ''' </summary>
    Private mFirstLoad As Boolean = True
#End Region

#Region "Methods"
    ''' <summary>
    ''' Must run after LoadNames, because LoadThisName searches cboNames. AccountType is used
    ''' directly as a combo index, and btnSave casts the index back, so the combo item order must
    ''' match the enum values.
    ''' </summary>
    Private Sub LoadThisDefinition()
        With mCurACHDef
            Call LoadThisName(.ContactID)
            cboAccountTypes.SelectedIndex = .AccountType
            txtLastModifiedBy.Text = .EnteredBy
            chkActive.Checked = .IsActive
            txtRoutingNumber.Text = .RoutingNumber
            txtAccountingNumber.Text = .AccountNumber
            txtBankName.Text = .BankName
        End With
    End Sub
    Private Sub LoadNames()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""
        Dim li As ListItem

        cboNames.Items.Clear()
        strSQL = "EXEC LoadAllOwnerNamePossibilities " & xNullFunctions.iNull(mCurUnitAccountID, 1, True)
        Globals.DT.SelectFill(strSQL, "Own", ds, strError)
        ' On a query error the message is shown and the name list stays empty; LoadForm still
        ' continues.
        If strError <> "" Then MsgBox(strError, MsgBoxStyle.Exclamation, "Error") : Exit Sub
        For Each dr As DataRow In ds.Tables("Own").Rows
            ' Rows whose name is null or blank are skipped.
            If xNullFunctions.sNull(dr("Name"), 0, True).Trim <> "" Then
                li = New ListItem(xNullFunctions.sNull(dr("Name"), 0, True), xNullFunctions.iNull(dr("ContactID"), 0, True))
                ' loop thru the cbo object and double check the name, add only if name is unique
                Dim bAdd As Boolean = True
                For Each li_ As ListItem In cboNames.Items
                    ' An entry counts as a duplicate only when both text and contact ID match. For
                    ' example, "Smith"/5 twice gives one item, but "Smith"/5 and "Smith"/7 give
                    ' two.
                    If li.Text = li_.Text And li.Value = li_.Value Then
                        ' if another name is found here, don't add it
                        bAdd = False
                        Exit For
                    End If
                Next
                If bAdd = True Then
                    cboNames.Items.Add(li)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Selects the entry matching both the contact ID and the stored name. If cID is zero or
    ''' negative, or nothing matches, the stored name is appended with value 0, so it still shows
    ''' and a save writes ContactID 0.
    ''' </summary>
    Private Sub LoadThisName(ByVal cID As Integer)
        Dim li As ListItem
        If cID > 0 Then
            For Each li In cboNames.Items
                If li.Value = cID And li.Text = mCurACHDef.Name Then cboNames.SelectedItem = li : Exit Sub
            Next
        End If
        ' name doesnt exist, so add it as a new name entry
        li = New ListItem
        li.Text = mCurACHDef.Name
        li.Value = 0
        cboNames.Items.Add(li)
        cboNames.SelectedItem = li
    End Sub
    Private Sub SetFormAttributes()
        cboNames.Enabled = Not bReadOnly
        chkActive.Enabled = Not bReadOnly
        cboAccountTypes.Enabled = Not bReadOnly
        txtRoutingNumber.ReadOnly = bReadOnly
        txtAccountingNumber.ReadOnly = bReadOnly
        btnSave.Enabled = Not bReadOnly
        If bReadOnly Then
            Me.Text = "ACH Definition (READ-ONLY)"
        Else
            Me.Text = "ACH Definition"
        End If
        ' Independent of bReadOnly: users without this role see the routing and account numbers
        ' masked and disabled even in editable mode, and IsValid still checks them on save.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit ACH Definitions", True) Then
            txtRoutingNumber.PasswordChar = "*"
            txtAccountingNumber.PasswordChar = "*"
            txtRoutingNumber.Enabled = False
            txtAccountingNumber.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Called only for new definitions. ACHDefinitionID is -1 because the definition has no saved
    ''' ID yet. An option other than the two handled still adds a plan, with only UnitAccountID set
    ''' here.
    ''' </summary>
    Private Sub CreateDefaultPaymentPlan(ByVal strOption As String, ByVal amt As Decimal)
        Dim pp As New ACHPaymentPlan
        If strOption = "Recurring" Then
            pp.Name = "Default Payment Plan"
            pp.State = ObjectStates.Insert
            pp.IsActive = True
            pp.StartDate = Today
            pp.IsManual = False
            pp.ManualAmount = 0
            pp.ACHDefinitionID = -1
            ' Distribution 1 shows in the grid as "100.0%".
            pp.Distribution = 1
            pp.Type = ACHPaymentPlan.Types.Recurring
        ElseIf strOption = "OneTime" Then
            pp.Name = "One-Time ACH"
            pp.State = ObjectStates.Insert
            pp.IsActive = True
            pp.StartDate = Today
            pp.StartDate = New Date(pp.StartDate.Year, pp.StartDate.Month, pp.StartDate.Day, 0, 0, 0)
            ' The one-time plan ends the day before it starts; for a start at midnight today, the
            ' end is midnight yesterday.
            pp.EndDate = pp.StartDate.AddDays(-1)
            pp.IsManual = True
            pp.ManualAmount = amt
            pp.ACHDefinitionID = -1
            pp.Distribution = 0
            pp.Type = ACHPaymentPlan.Types.OneTime
        End If
        pp.UnitAccountID = mCurUnitAccountID
        mCurACHDef.PaymentPlans.Add(pp)
        Call CreateRow(pp)
    End Sub
    Private Sub LoadPaymentPlans()
        ' Rebuilds the grid from PaymentPlans, one row per plan in the collection.
        dgMain.Rows.Clear()
        For Each pp As ACHPaymentPlan In mCurACHDef.PaymentPlans
            CreateRow(pp)
        Next
    End Sub
    ''' <summary>
    ''' The second column is always blank. The end date shows as a dash when it is at or before the
    ''' value xNullFunctions.dNull gives for Nothing. Distribution is scaled by 100, so 0.25 shows
    ''' as "25.0%".
    ''' </summary>
    Private Sub CreateRow(ByRef pp As ACHPaymentPlan)
        Dim dgr As New DataGridViewRow
        dgr.Tag = pp
        dgr.CreateCells(dgMain, _
                        pp.Name, _
                        "", _
                        pp.StartDate.ToShortDateString, _
                        IIf(pp.EndDate <= xNullFunctions.dNull(Nothing, 0, True), "     -", pp.EndDate.ToShortDateString), _
                        IIf(pp.IsActive, True, False), _
                        Format(xNullFunctions.decNull(pp.Distribution, 0, True, Nothing) * 100, "0.0") & "%", _
                        Functions.FormatCurrency(pp.ManualAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
        dgMain.Rows.Add(dgr)
    End Sub
    ''' <summary>
    ''' Puts the first failing message into eMsg. The length check trims the text but the character
    ''' check does not, so "12-AB" passes while " 12AB" and "12 AB" fail on the space. The routing
    ''' number check runs last, and it sets eMsg itself.
    ''' </summary>
    Private Function IsValid(ByRef eMsg As String) As Boolean
        If txtAccountingNumber.Text = "" Then eMsg = "Please enter an account number." : Return False
        If txtAccountingNumber.Text.Trim.Length > 20 Then eMsg = "Account Number has a maximum length of 20 digits." : Return False
        Dim chars() As Char = txtAccountingNumber.Text.ToCharArray
        For i As Integer = 0 To chars.Length - 1
            If Not Char.IsLetterOrDigit(chars(i)) AndAlso chars(i) <> "-" Then
                eMsg = "Account Number can only contain numbers, letters and dashes, please adjust entry."
                Return False
            End If
        Next
        Return ValidateBankRoutingNumber(txtRoutingNumber.Text, eMsg)
    End Function
#End Region

#Region "Form Ops"
    ''' <summary>
    ''' strOption and amt matter only when ACHDef is Nothing, where they choose the default plan.
    ''' </summary>
    Public Sub LoadForm(ByRef ACHDef As ACHDefinition, ByVal uaID As Integer, ByVal clntID As Integer, ByVal strOption As String, ByVal amt As Decimal, ByVal bEditable As Boolean)
        mCurACHDef = ACHDef
        mCurUnitAccountID = uaID
        mClientID = clntID
        bReadOnly = Not bEditable
        dgMain.Rows.Clear()
        ' Names are loaded before LoadThisDefinition so that LoadThisName can find the stored
        ' contact.
        LoadNames() 'get list of names
        If mCurACHDef Is Nothing Then
            mCurACHDef = New ACHDefinition
            mCurACHDef.State = ObjectStates.Insert
            mCurACHDef.UnitAccountID = uaID
            cboAccountTypes.SelectedIndex = 0
            chkActive.Checked = True
            If cboNames.Items.Count > 0 Then cboNames.SelectedIndex = 0 'select first name since none exists in database
            txtRoutingNumber.Focus()
            CreateDefaultPaymentPlan(strOption, amt)
        Else
            LoadThisDefinition()
            LoadPaymentPlans()
        End If
        ' Attributes are applied after the state is settled. bIsLoading is cleared last so that
        ' every control change above is ignored.
        SetFormAttributes()
        bIsLoading = False
    End Sub
#End Region

#Region "Control Events"
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim strError As String = ""
        ' A Clean definition just closes with OK. After a validation or save error the dialog
        ' stays open.
        If mCurACHDef.State = ObjectStates.Insert Or mCurACHDef.State = ObjectStates.Update Then
            If IsValid(strError) Then
                With mCurACHDef
                    .AccountNumber = txtAccountingNumber.Text
                    .AccountType = CType(cboAccountTypes.SelectedIndex, ACHAccountTypes)
                    ' ContactID comes from the selected item's value, which is 0 for a name added
                    ' by LoadThisName.
                    .ContactID = CInt(xNullFunctions.iNull(CType(cboNames.SelectedItem, ListItem).Value, 0, True))
                    .BankName = txtBankName.Text
                    .IsActive = chkActive.Checked
                    .Name = xNullFunctions.sNull(CType(cboNames.SelectedItem, ListItem).Text, 0, True)
                    .RoutingNumber = txtRoutingNumber.Text
                    strError = ""
                    .Save(strError)
                End With
                If strError <> "" Then MsgBox(strError, MsgBoxStyle.Exclamation, "Save Error") : Exit Sub
                Me.DialogResult = DialogResult.OK
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, "Validation Error")
                Exit Sub
            End If
        Else : Me.DialogResult = DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' One handler is shared by every editable control; it marks only a Clean definition, leaving
    ''' Insert untouched.
    ''' </summary>
    Private Sub txtRoutingNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRoutingNumber.TextChanged, txtAccountingNumber.TextChanged, chkActive.CheckedChanged, cboNames.SelectedIndexChanged, cboAccountTypes.SelectedIndexChanged, txtBankName.TextChanged
        If bIsLoading = False And mCurACHDef.State = ObjectStates.Clean Then mCurACHDef.State = ObjectStates.Update
    End Sub
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' A double-click prefers Edit and falls back to View when editing is disabled.
        If tsbEdit.Enabled Then
            tsbEdit.PerformClick()
        ElseIf tsbView.Enabled Then
            tsbView.PerformClick()
        End If
    End Sub
    Private Sub dgMain_SelectionChanged(ByVal Sender As Object, ByVal e As EventArgs) Handles dgMain.SelectionChanged
        ' View needs only a selection, while New, Edit and Delete also require an editable form.
        tsbView.Enabled = dgMain.SelectedRows.Count > 0
        tsbNew.Enabled = Not bReadOnly
        tsbEdit.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
        tsbDelete.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
    End Sub
    Private Sub tsbView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbView.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim frm As New frmDXACHPaymentPlan
            ' The final False opens the plan dialog read-only.
            frm.LoadForm(dgMain.SelectedRows(0).Tag, mCurACHDef.ID, mCurUnitAccountID, mClientID, False)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNew.Click
        If bReadOnly Then Exit Sub
        Dim frm As New frmDXACHPaymentPlan
        frm.LoadForm(Nothing, mCurACHDef.ID, mCurUnitAccountID, mClientID, True)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A new plan joins the collection only on OK; the grid is then rebuilt from the
            ' collection.
            mCurACHDef.PaymentPlans.Add(frm.PaymentPlan)
            If mCurACHDef.State = ObjectStates.Clean Then mCurACHDef.State = ObjectStates.Update
            Call LoadPaymentPlans()
        End If
        frm.Dispose()
    End Sub
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEdit.Click
        If dgMain.SelectedRows.Count > 0 And Not bReadOnly Then
            Dim frm As New frmDXACHPaymentPlan
            frm.LoadForm(dgMain.SelectedRows(0).Tag, mCurACHDef.ID, mCurUnitAccountID, mClientID, True)
            ' Nothing is read back from the dialog here; the grid is simply rebuilt from
            ' PaymentPlans.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If mCurACHDef.State = ObjectStates.Clean Then mCurACHDef.State = ObjectStates.Update
                Call LoadPaymentPlans()
            End If
            frm.Dispose()
        End If
    End Sub
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this Payment Plan?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' The plan is marked Deleted rather than removed from the collection, so the
                ' definition's save still sees it. Only the grid row is removed.
                CType(dgMain.SelectedRows(0).Tag, ACHPaymentPlan).State = ObjectStates.Deleted
                dgMain.Rows.Remove(dgMain.SelectedRows(0))
                If mCurACHDef.State = ObjectStates.Clean Then mCurACHDef.State = ObjectStates.Update
            End If
        End If
    End Sub
    Private Sub frmACH_Activated(ByVal Sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Clearing the selection raises SelectionChanged with no rows selected, so View, Edit and
        ' Delete start disabled.
        If mFirstLoad Then dgMain.ClearSelection() : mFirstLoad = False
    End Sub
    Private Sub frmACH_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        Dim Msg As String = ""
        ' The report header uses the core's current unit account, not mCurUnitAccountID.
        Dim report As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "ACH Payment Plans", "Account: " & Globals.gCore.CurrentUnitAccount.AccountNumber, Globals.gCore.CurrentUnitAccount.ClientID)
        ' If report generation fails, the message is shown and the viewer is not opened.
        If Not report.RunHTMLReport(Msg) Then MsgBox(Msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
        ReportGenUtility.Functions.ShowReportViewer(report, False)
    End Sub
#End Region

End Class
