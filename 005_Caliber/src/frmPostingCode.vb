' Runs a dialog that creates or edits one posting code record. The caller must run LoadForm before
' showing the form. LoadForm keeps the record and client id, fills the GL account and cost center
' lists, and then either makes a new record or copies the record's values into the controls.
' Setting the type combo fires cboTypes_SelectedIndexChanged, which turns other controls on or
' off. That chain also restores the lockbox code through chkLockBoxEligible_CheckedChanged. On
' save, ValidateForm checks the input and any changes to a code already in use. btnSave_Click then
' writes the controls back into the same record, checks that the lockbox code is unique and calls
' Save. The caller then reads the result through PostingCode.
Imports AlmeVo

Public Class frmPostingCode
	''' <summary>
	''' The record being edited. LoadForm replaces it with a new instance when given Nothing, and
	''' btnSave_Click changes it in place. The ByRef argument is never reassigned, so callers get a
	''' new record only through PostingCode.
	''' </summary>
	Private mCurPC As CaliberData.PostingCode
	''' <summary>
	''' Only values above 0 turn on the cost center list and the Rents and InvoiceProcessing
	''' branches in the type handler. The value is also passed to both list-loading procedures.
	''' </summary>
	Private mClientID As Integer
	Private mClientName As String

	''' <summary>
	''' After the dialog returns OK, this holds the values that were saved. After a cancel or a
	''' failed save it may still hold values written by btnSave_Click.
	''' </summary>
	Public ReadOnly Property PostingCode() As CaliberData.PostingCode
		Get
			Return mCurPC
		End Get
	End Property

	''' <summary>
	''' The lists must be filled before the With block, because the debit, credit and cost center
	''' selections are found by matching item Values against the record's ids.
	''' </summary>
	Public Sub LoadForm(ByRef pc As CaliberData.PostingCode, ByVal clntID As Integer, ByVal clntName As String, ByVal clientMaintModule As Enums.CaliberMainModules)
		mCurPC = pc
		mClientID = clntID
		mClientName = clntName

		LoadDebitCredit()

		' With no client the cost center combo stays disabled and empty, so btnSave_Click resolves
		' the cost center to 0.
		cboCostCenters.Enabled = (mClientID > 0)
		If mClientID > 0 Then
			LoadCostCenters()
		End If

		' Visibility here follows the module passed in. Later branches in this form check
		' gCore.CurrentClient.MainModule instead.
		Select Case clientMaintModule
			Case Enums.CaliberMainModules.Rents
				chkRentsReceived.Visible = True
				chkRentsPostingCode.Visible = True
            Case Enums.CaliberMainModules.InvoiceProcessing
                HideNonCorporateAccountingComponents()
            Case Else
				chkRentsReceived.Visible = True
				chkRentsPostingCode.Visible = False
		End Select

        ' For a new record the type index is set to 0. If that changes the index, the type handler
        ' runs and sets which controls are enabled for the first type entry.
        If pc Is Nothing Then
            mCurPC = New CaliberData.PostingCode
            mCurPC.ClientID = mClientID
            cboTypes.SelectedIndex = 0
            chkACH.Checked = False

            chkAvoidApTransactions.Checked = False
            chkAutoApply.Checked = True
            chkLockBoxEligible.Checked = False

            Me.Text = "New Posting Code"
        Else
            With mCurPC
                txtCode.Text = .PostingCode
                ' The combo index must equal the numeric value of PostingCodeTypes. ValidateForm
                ' and btnSave_Click rely on the same mapping. For a credit type on a
                ' lockbox-eligible record, this line checks chkLockBoxEligible, whose handler puts
                ' the stored lockbox code into txtLockboxCode.
                cboTypes.SelectedIndex = CInt(.Type)
                txtLineItemDescription.Text = .LineItemDescription
                txtDescriptionOfUse.Text = .DescriptionOfUse
                chkACH.Checked = .IsACH
                chkAutoApply.Checked = .AutoApplyPayment
                chkLockBoxEligible.Checked = .LockboxEligible
                chkRentsReceived.Checked = .RentsReceivedType
                chkRentsPostingCode.Checked = .RentalMgmtFeeCalculation
                ' The gateway box is only shown checked when the record is also lockbox eligible
                ' and has a lockbox code, which matches the rule btnSave_Click uses when it stores
                ' the value.
                chkPaymentGateway.Checked = .PaymentGateway And .LockboxEligible And (.LockboxCode <> "")
                chkAvoidApTransactions.Checked = .AvoidApTransactions
                ' If no item has a matching Value, nothing is selected. ValidateForm then blocks
                ' the save until the user picks an account.
                For Each ctrl As Common_Objects.ListItem In cboDebit.Items
                    If ctrl.Value = .DebitGLAcctID Then
                        cboDebit.SelectedItem = ctrl
                        Exit For
                    End If
                Next
                For Each ctrl As Common_Objects.ListItem In cboCredit.Items
                    If ctrl.Value = .CreditGLAcctID Then
                        cboCredit.SelectedItem = ctrl
                        Exit For
                    End If
                Next
                ' For Rents, LoadCostCenters has already selected the group item and disabled the
                ' combo, so the stored cost center is not matched.
                If mClientID > 0 Then
                    If gCore.CurrentClient.MainModule <> Enums.CaliberMainModules.Rents Then
                        For Each ctrl As Common_Objects.ListItem In cboCostCenters.Items
                            If ctrl.Value = .CostCenterID Then
                                cboCostCenters.SelectedItem = ctrl
                                Exit For
                            End If
                        Next
                    End If
                End If
            End With
            Me.Text = "Posting Code - " & mCurPC.PostingCode
        End If
    End Sub

    ''' <summary>
    ''' Runs LoadChartOfAccountsShort and gives each combo its own ListItem per row. The Value is
    ''' AccountID, or 0 when AccountID is null. The text has " - " only when both parts are present.
    ''' For example, number 4000 and name Rent give "4000 - Rent", and a blank number with name Rent
    ''' gives "Rent".
    ''' </summary>
    Private Sub LoadDebitCredit()
        Dim mds As New DataSet
        Dim errString As String = ""
        Dim strSQL As String = ""
        strSQL = "EXEC LoadChartOfAccountsShort " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
        DT.SelectFill(strSQL, "Accounts", mds, errString)
        cboDebit.Items.Clear()
        cboCredit.Items.Clear()
        For Each dr As DataRow In mds.Tables("Accounts").Rows
            Dim li1 As New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True) & IIf((AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True) <> "") And (AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True) <> ""), " - ", "") & AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True), AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True))
            Dim li2 As New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True) & IIf((AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True) <> "") And (AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True) <> ""), " - ", "") & AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True), AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True))
            cboDebit.Items.Add(li1)
            cboCredit.Items.Add(li2)
        Next
    End Sub

    ''' <summary>
    ''' Builds the list as a blank item (Value 0) first, then the client's cost centers, then "Use
    ''' Group Cost Center" (Value -1) last. A number is shown as a prefix only when it is above 0.
    ''' For example, number 12 and name Ops give "12 - Ops", and number 0 gives just "Ops".
    ''' </summary>
    Private Sub LoadCostCenters()
        Dim mds As New DataSet
        Dim errString As String = ""
        Dim strSQL As String = ""
        cboCostCenters.Items.Clear()
        Dim li As New Common_Objects.ListItem("", 0)
        cboCostCenters.Items.Add(li)
        strSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)

        DT.SelectFill(strSQL, "CC", mds, errString)
        For Each dr As DataRow In mds.Tables("CC").Rows
            li = New Common_Objects.ListItem(IIf(AlmeVo.xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) > 0, AlmeVo.xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) & " - ", "") & AlmeVo.xNullFunctions.sNull(dr("CostCenterName"), 0, True), AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True))
            cboCostCenters.Items.Add(li)
        Next
        li = New Common_Objects.ListItem("Use Group Cost Center", -1)
        cboCostCenters.Items.Add(li)

        ' Under Rents, li still points to the group item added last, so the combo is fixed on -1
        ' and disabled.
        If (mClientID > 0) Then
            If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.Rents Then
                cboCostCenters.SelectedItem = li
                cboCostCenters.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first failing check, shows a message and returns False. The checks run in this
    ''' order: lockbox code, code, type, debit account, credit account, then changes that affect
    ''' existing usage.
    ''' </summary>
    Private Function ValidateForm()
        If (chkLockBoxEligible.Checked) Then
            If txtLockboxCode.Text.Trim = "" Then
                MsgBox("Please enter a lockbox code for this Posting Code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                txtLockboxCode.Focus()
                Return False
            End If
        End If

        If txtCode.Text.Trim = "" Then
            MsgBox("Please enter a code for this Posting Code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtCode.Focus()
            Return False
        End If
        If cboTypes.SelectedItem Is Nothing Then
            MsgBox("Please select a type for this Posting Code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If
        If cboDebit.SelectedItem Is Nothing Then
            MsgBox("Please select a Debit GL Account for this Posting Code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If
        If cboCredit.SelectedItem Is Nothing Then
            MsgBox("Please select a Credit GL Account for this Posting Code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        'Check for changes that require extra confirmations
        If mCurPC IsNot Nothing Then
            ' The original values come from the record as it was when the form opened. Nothing
            ' writes to the record until btnSave_Click, so these still show what was loaded.
            Dim origDebit As Integer = mCurPC.DebitGLAcctID
            Dim newDebit As Integer = 0
            Dim origCredit As Integer = mCurPC.CreditGLAcctID
            Dim newCredit As Integer = 0
            Dim origType As Enums.PostingCodeTypes = mCurPC.Type

            If cboDebit.SelectedItem IsNot Nothing Then
                newDebit = CType(cboDebit.SelectedItem, Common_Objects.ListItem).Value
            End If
            If cboCredit.SelectedItem IsNot Nothing Then
                newCredit = CType(cboCredit.SelectedItem, Common_Objects.ListItem).Value
            End If

            ' Compares the stored enum with the index now selected. A difference means the user
            ' changed between charge and credit.
            If origType <> cboTypes.SelectedIndex Then
                'Make sure this posting code does not already have data attached to it
                Dim totalCount As Integer = 0

                Dim [paramArray](0) As OleDb.OleDbParameter
                Dim tempString As String = ""

                [paramArray](0) = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurPC.ID, "@PostingCodeID", ParameterDirection.Input, 0)
                ' If the usage query fails, its error text is shown and the save is stopped.
                If Not DT.ExecuteSPScalarInteger("[GetPostingCodeUsageCount]", [paramArray], totalCount, tempString) Then
                    MsgBox(tempString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                ' A record with ID 0 or below skips this block, so a new record can take any type.
                ' A type change on a used code is refused outright. An account change on a used
                ' code, further down, only asks for confirmation.
                If mCurPC.ID > 0 And totalCount > 0 Then
                    MsgBox("Entries have been made using this posting code. You cannot change the type (charge/credit) of a posting code with existing transactions.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            End If

            ' A change to either the debit or the credit account triggers the same usage count
            ' check.
            If origDebit <> newDebit Or origCredit <> newCredit Then
                'Make sure this posting code does not already have data attached to it
                Dim totalCount As Integer = 0

                Dim [paramArray](0) As OleDb.OleDbParameter
                Dim tempString As String = ""

                [paramArray](0) = AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurPC.ID, "@PostingCodeID", ParameterDirection.Input, 0)
                If Not DT.ExecuteSPScalarInteger("[GetPostingCodeUsageCount]", [paramArray], totalCount, tempString) Then
                    MsgBox(tempString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                If mCurPC.ID > 0 And totalCount > 0 Then
                    ' Answering No cancels the save. Answering Yes lets ValidateForm go on to
                    ' return True.
                    If MsgBox("Entries have been made using this posting code. Changing the GL Accounts here may require you to make changes in your GL as compensation." & vbCrLf & _
                              "Do you wish to continue with the change to this posting code?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If
        End If

        Return True
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim errString As String = ""
        Dim strSQL As String = ""
        If Not ValidateForm() Then
            Return
        End If
        ' This resolved id is used only for the warning below. The same rules are applied again
        ' when the record is written.
        Dim costCenterID As Integer = 0
        If cboCostCenters.SelectedItem IsNot Nothing Then
            ' A disabled list (no client) or the blank first item gives cost center 0. The Rents
            ' module gives the group cost center (-1) below, as the save does.
            If cboCostCenters.Enabled And cboCostCenters.SelectedIndex > 0 And cboCostCenters.SelectedIndex < cboCostCenters.Items.Count Then
                costCenterID = CType(CType(cboCostCenters.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                costCenterID = 0
            End If
        End If
        ' Any exception from reading the current client is ignored, which leaves the cost center
        ' chosen from the combo in place.
        Try
            If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.Rents Then
                costCenterID = -1
            End If
        Catch ex As Exception
            'Do nothing
        End Try
        ' The warning appears whenever the resolved id differs from the stored one. That includes
        ' a move to the group value -1, or to 0 when the combo is disabled.
        If mCurPC.CostCenterID <> costCenterID Then
            MsgBox("Please be aware that if you have any billing records using this posting code you will have to reselect the posting code on the billing record and save it to have this cost center change take place for that billing record.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End If

        ' The record's fields are overwritten here, before the lockbox check and before Save. If
        ' either of those stops the save, the record object still holds the edited values.
        With mCurPC
            .PostingCode = txtCode.Text
            .Type = CType(cboTypes.SelectedIndex, AlmeVo.Enums.PostingCodeTypes)
            If cboCostCenters.SelectedItem IsNot Nothing Then
                If cboCostCenters.Enabled And cboCostCenters.SelectedIndex > 0 And cboCostCenters.SelectedIndex < cboCostCenters.Items.Count Then
                    .CostCenterID = CType(CType(cboCostCenters.SelectedItem, Common_Objects.ListItem).Value, Integer)

                    .CostCenterName = CType(cboCostCenters.SelectedItem, Common_Objects.ListItem).Text
                Else
                    .CostCenterID = 0
                    .CostCenterName = ""
                End If
            Else
                .CostCenterID = 0
                .CostCenterName = ""
            End If
            ' Under Rents the name is taken from the selected item, normally "Use Group Cost
            ' Center". If nothing is selected, the cast throws after the id is set to -1, so the
            ' id stays -1 and the name keeps the value set above.
            Try
                If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.Rents Then
                    .CostCenterID = -1
                    .CostCenterName = CType(cboCostCenters.SelectedItem, Common_Objects.ListItem).Text
                End If
            Catch ex As Exception
                'Do nothing
            End Try
            .LineItemDescription = txtLineItemDescription.Text
            .DescriptionOfUse = txtDescriptionOfUse.Text

            If (cboDebit.SelectedItem IsNot Nothing) Then
                .DebitGLAcctID = CType(CType(cboDebit.SelectedItem, Common_Objects.ListItem).Value, Integer)
                .DebitGLAcctName = CType(cboDebit.SelectedItem, Common_Objects.ListItem).Text
            End If
            If (cboCredit.SelectedItem IsNot Nothing) Then
                .CreditGLAcctID = CType(CType(cboCredit.SelectedItem, Common_Objects.ListItem).Value, Integer)
                .CreditGLAcctName = CType(cboCredit.SelectedItem, Common_Objects.ListItem).Text
            End If

            .IsACH = chkACH.Checked
            .AutoApplyPayment = chkAutoApply.Checked
            .LockboxEligible = chkLockBoxEligible.Checked
            .RentsReceivedType = chkRentsReceived.Checked
            .RentalMgmtFeeCalculation = chkRentsPostingCode.Checked
            .LockboxCode = txtLockboxCode.Text.Trim
            ' The gateway flag can be true only when the record is lockbox eligible and has a
            ' lockbox code. Otherwise it is stored as False even if the box was checked.
            .PaymentGateway = chkPaymentGateway.Checked And chkLockBoxEligible.Checked And txtLockboxCode.Text <> ""
            .AvoidApTransactions = chkAvoidApTransactions.Checked

            If .LockboxEligible And (.LockboxCode <> "") Then
                Dim totalCount As Integer = 0

                'First check to see if we already have existing posting code ids with this lockbox code
                strSQL = "SELECT COUNT(*) FROM PostingCodes WHERE LockBoxCode = " & AlmeVo.xNullFunctions.sNull(.LockboxCode, 1, True) & " AND IsDeleted = 0 AND PostingCodeID <> " & AlmeVo.xNullFunctions.iNull(mCurPC.ID, 1, True)
                ' Counts non-deleted posting codes of non-deleted clients that use the same
                ' lockbox code, leaving out this record's own ID. Any match stops the save before
                ' Save is called.
                strSQL = "SELECT COUNT(*) FROM PostingCodes pc INNER JOIN Clients c ON c.ClientID = pc.ClientID " & _
                         "WHERE LockBoxCode = " & AlmeVo.xNullFunctions.sNull(.LockboxCode, 1, True) & " AND pc.IsDeleted = 0 AND pc.PostingCodeID <> " & AlmeVo.xNullFunctions.iNull(mCurPC.ID, 1, True) & " AND c.IsDeleted = 0 "

                DT.SelectScalarInteger(strSQL, totalCount, "")

                If (totalCount > 0) Then
                    MsgBox("The lockbox code that you have specified already exists in the system and cannot be used." & vbCrLf & "Please enter a unique lockbox code.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return
                End If
            End If

            ' If Save fails, its error text is shown and the dialog stays open for the user to
            ' correct or cancel.
            If Not .Save(DT, errString) Then
                MsgBox(errString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return
            End If
        End With

        ' Setting DialogResult on a modal form closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Checking the box turns on the code field and the gateway option, then shows the record's
    ''' stored code, or the generated one if it was blank. Unchecking clears the text and the
    ''' gateway box. The record's stored code is not changed until btnSave_Click.
    ''' </summary>
    Private Sub chkLockBoxEligible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLockBoxEligible.CheckedChanged
        If chkLockBoxEligible.Checked Then
            txtLockboxCode.Enabled = True
            If mCurPC.LockboxCode = "" Then
                mCurPC.LockboxCode = GetNextLockboxCode()
            End If
            txtLockboxCode.Text = mCurPC.LockboxCode.Trim
            chkPaymentGateway.Enabled = True

            Return
        End If
        txtLockboxCode.Enabled = False
        txtLockboxCode.Text = ""
        chkPaymentGateway.Enabled = False
        chkPaymentGateway.Checked = False
    End Sub

    ''' <summary>
    ''' The type is chosen by its trimmed, lowercased item text, so only "credit" and "charge"
    ''' change the lockbox and rents controls. Any other entry only re-enables ACH and avoid-AP.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedIndexChanged
        chkACH.Enabled = True
        chkAvoidApTransactions.Enabled = True
        If cboTypes.SelectedItem IsNot Nothing Then
            If cboTypes.SelectedItem.ToString.Trim.ToLower = "credit" Then
                chkLockBoxEligible.Enabled = True
                txtLockboxCode.Enabled = False

                chkACH.Enabled = False
                chkACH.Checked = False

                ' Checking the box here runs its handler, which turns the code field back on, so
                ' the Enabled = False just above holds only while the box stays unchecked.
                If mCurPC IsNot Nothing AndAlso mCurPC.LockboxEligible Then
                    chkLockBoxEligible.Checked = True
                End If

                ' Under Rents, a credit type is treated as rents received, and the management fee
                ' box is cleared and disabled.
                If mClientID > 0 Then
                    If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.Rents Then
                        chkRentsReceived.Enabled = True
                        chkRentsReceived.Checked = True
                        chkRentsPostingCode.Enabled = False
                        chkRentsPostingCode.Checked = False
                    ElseIf gCore.CurrentClient.MainModule = Enums.CaliberMainModules.InvoiceProcessing Then
                        HideNonCorporateAccountingComponents()
                    End If
                End If
            ElseIf cboTypes.SelectedItem.ToString.Trim.ToLower = "charge" Then
                ' A charge type cannot avoid AP transactions or be lockbox eligible, so both are
                ' cleared and locked.
                chkAvoidApTransactions.Checked = False
                chkAvoidApTransactions.Enabled = False

                txtLockboxCode.Text = ""
                chkLockBoxEligible.Checked = False
                chkLockBoxEligible.Enabled = False
                txtLockboxCode.Enabled = False

                If mClientID > 0 Then
                    If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.Rents Then
                        chkRentsReceived.Enabled = False
                        chkRentsReceived.Checked = False
                        chkRentsPostingCode.Enabled = True
                        ' The box ends up unchecked but enabled, and it raises CheckedChanged
                        ' twice.
                        chkRentsPostingCode.Checked = True
                        chkRentsPostingCode.Checked = False
                    ElseIf gCore.CurrentClient.MainModule = Enums.CaliberMainModules.InvoiceProcessing Then
                        HideNonCorporateAccountingComponents()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears and hides the rents, lockbox and ACH controls, then moves the remaining controls up
    ''' to fixed pixel positions and shrinks the form. Because the lockbox box is left unchecked,
    ''' ValidateForm's lockbox code requirement can no longer apply.
    ''' </summary>
    Private Sub HideNonCorporateAccountingComponents()
        chkRentsReceived.Checked = False
        chkRentsReceived.Visible = False
        chkRentsPostingCode.Checked = False
        chkRentsPostingCode.Visible = False
        chkLockBoxEligible.Checked = False
        chkLockBoxEligible.Visible = False
        chkACH.Checked = False
        chkACH.Visible = False
        txtLockboxCode.Visible = False
        btnSave.Location = New Point(294, 384)
        btnCancel.Location = New Point(374, 384)
        Label5.Location = New Point(6, 258)
        Label4.Location = New Point(6, 207)
        txtDescriptionOfUse.Size = New Size(436, 72)
        cboCredit.Location = New Point(9, 276)
        cboDebit.Location = New Point(9, 224)
        chkAutoApply.Location = New Point(11, 306)
        chkPaymentGateway.Location = New Point(226, 308)
        chkAvoidApTransactions.Size = New Size(210, 29)
        chkAvoidApTransactions.Location = New Point(11, 341)
        Label8.Visible = False
        ClientSize = New Size(454, 429)
    End Sub

    ''' <summary>
    ''' Because this returns an empty string, a record with no code still shows an empty field after
    ''' the box is checked, and the user must type the code.
    ''' </summary>
    Private Function GetNextLockboxCode() As String
        Return ""
    End Function

    Private Sub txtLockboxCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLockboxCode.KeyPress
        ' Stops typed characters once the trimmed text is 10 or more characters long. A period, a
        ' backspace, or typing over selected text still gets through. For example, after
        ' "1234567890" the next digit is rejected, but backspace works.
        If (txtLockboxCode.SelectionLength = 0 AndAlso txtLockboxCode.Text.Trim.Length > 9 AndAlso (e.KeyChar <> "."c And e.KeyChar <> ControlChars.Back)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub frmPostingCode_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the form's client area with a gradient on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkRentsReceived_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRentsReceived.CheckedChanged

    End Sub

    Private Sub chkRentsPostingCode_CheckedChanged(sender As Object, e As EventArgs) Handles chkRentsPostingCode.CheckedChanged

    End Sub

    Private Sub frmPostingCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows the payment gateway option only when the "cpg_active" setting reads as true. This
        ' is independent of the module and the type.
        chkPaymentGateway.Visible = AlmeVo.xNullFunctions.bNull(Common_Objects.CommonFunctions.GetSetting("cpg_active"), 0, True)
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ' Passes the clicked control so that its own help tooltip is shown.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
