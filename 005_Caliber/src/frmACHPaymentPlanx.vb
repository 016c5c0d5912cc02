' Edits one ACH payment plan in a dialog. LoadForm must be called first with the plan (or Nothing
' for a new one), the definition, unit account and client IDs, and an editable flag. It fills the
' client's posting-code and transaction-account lists, copies the plan into the controls and locks
' them as needed. Change handlers move a Current plan to Changed unless bIsLoading is set.
' btnSave_Click writes the controls back into the same plan object and returns OK, and the caller
' reads the result through PaymentPlan.
Imports CaliberData
Imports SharedObjects
Imports AlmeVo
Public Class frmACHPaymentPlanx
	Private mPPlan As Common_Objects.ACHPaymentPlan
	Private mACHDefinitionID As Int32
	Private mUnitAccountID As Int32
	Private mClientID As Int32
	'flags
	Private bIsLoading As Boolean = False
	''' <summary>
	''' Inverse of the editable flag passed to LoadForm; a loaded one-time plan forces it to True.
	''' </summary>
	Private bReadOnly As Boolean = True

	Public ReadOnly Property PaymentPlan() As Common_Objects.ACHPaymentPlan
		Get
			Return mPPlan
		End Get
	End Property

	Public Sub LoadForm(ByRef pp As Common_Objects.ACHPaymentPlan, ByVal DefID As Int32, ByVal uaID As Int32, ByVal clntID As Int32, _
						ByVal bIsEditable As Boolean)

		' loading flag up to avoid state change on controls having values set to them.
		bIsLoading = True

		mPPlan = pp
		mACHDefinitionID = DefID
		mUnitAccountID = uaID
		mClientID = clntID
		bReadOnly = Not bIsEditable

		' The lists are filled before the plan is copied because the code below selects and checks
		' items by matching IDs against them. Both queries use mClientID, so it must be set above.
		LoadPostingCodes()
		LoadTransactionAccounts()

		' A Nothing plan gets a fresh IsNew object tied to the definition and unit account, and
		' the type boxes stay unlocked. For an existing plan the type cannot be switched.
		If mPPlan Is Nothing Then
			chkRecurring.Enabled = True
			chkOneTime.Enabled = True
			mPPlan = New Common_Objects.ACHPaymentPlan()
			mPPlan.ACHDefinitionID = mACHDefinitionID
			mPPlan.UnitAccountID = mUnitAccountID
			mPPlan.State = Enums.ObjectStates.IsNew
		Else
			chkRecurring.Enabled = False
			chkOneTime.Enabled = False
			With mPPlan
				txtName.Text = .Name
				chkActive.Checked = .IsActive
				If .Type = Common_Objects.ACHPaymentPlan.Types.OneTime Then
					chkOneTime.Checked = True
					chkRecurring.Checked = False
					txtOneTimeAmount.Text = FormatCurrency(.ManualAmount)
					lblOneTimeStatus.Text = .OneTimeStatusText
					' 0 matches the Default Transaction Account entry. If the stored ID is not in
					' the list, the index-0 selection made by LoadTransactionAccounts remains.
					Dim tacctID As Integer = 0
					If .TAcctIDS.Count > 0 Then
						tacctID = .TAcctIDS.Item(0)
					End If
					For Each cbo As ComboObj In Me.cmbOneTimeTAcct.Items
						If cbo.ID = tacctID Then
							Me.cmbOneTimeTAcct.SelectedItem = cbo
							Exit For
						End If
					Next
					' A loaded one-time plan becomes read-only whatever bIsEditable says. Save
					' stays enabled, and SetFormAttributes enables it again, so the dialog can
					' still close with OK.
					bReadOnly = True
					Me.btnSave.Enabled = True
				Else
					chkOneTime.Checked = False
					chkRecurring.Checked = True
					lblOneTimeStatus.Text = ""
					If .IsManual Then
						rManual.Checked = True
						txtManualAmount.Text = FormatCurrency(.ManualAmount)
					Else
						rDistribution.Checked = True
						' Distribution is stored as a fraction: 0.25 shows as 25 here, and
						' btnSave_Click divides by 100 again.
						nudPercent.Value = .Distribution * 100
					End If
					dtpStart.Value = .StartDate
					' An EndDate at or before dNull() means no end date. The picker then shows
					' today but unchecked, which saves back as dNull().
					If .EndDate <= dNull() Then
						dtpEnd.Value = Today()
						dtpEnd.Checked = False
					Else
						dtpEnd.Value = .EndDate
						dtpEnd.Checked = True
					End If
					' For each stored ID, the first matching list item is checked. IDs missing
					' from the client's list are lost if the plan is later saved with changes,
					' because saving rebuilds the list from checked items.
					For i As Integer = 0 To .PostingCodeIDs.Count - 1
						For Each pc As PostingCode In clstPostingCodes.Items
							If pc.ID = .PostingCodeIDs(i) Then
								clstPostingCodes.SetItemChecked(clstPostingCodes.Items.IndexOf(pc), True)
								Exit For
							End If
						Next
					Next
					For i As Integer = 0 To .TAcctIDS.Count - 1
						For Each item As ComboObj In clbTransactionAccounts.Items
							If item.ID = .TAcctIDS.Item(i) Then
								clbTransactionAccounts.SetItemChecked(clbTransactionAccounts.Items.IndexOf(item), True)
								Exit For
							End If
						Next
					Next

				End If

			End With
		End If

		SetFormAttributes()

		' clear flags
		bIsLoading = False


	End Sub

	Private Sub LoadPostingCodes()
		Dim ds As New DataSet
		Dim sErr As String = ""
		Dim sSQL As String = ""
		' The client ID is concatenated into the EXEC text. Only rows whose PostingCode reports
		' IsACH are offered.
		sSQL = "EXEC LoadPostingCodes " & iNull(mClientID)
		DT.SelectFill(sSQL, "PC", ds, sErr)
		clstPostingCodes.Items.Clear()
		For Each drw As DataRow In ds.Tables("PC").Rows
			Dim pc As New PostingCode(drw)
			If pc.IsACH Then
				clstPostingCodes.Items.Add(pc)
			End If
		Next
	End Sub

	Private Sub LoadTransactionAccounts()
		Dim ds As New DataSet
		Dim sErr As String = ""
		Dim sSQL As String = ""
		sSQL = "EXEC [LoadClientACHTransactionAccounts] " & iNull(mClientID)
		DT.SelectFill(sSQL, "TA", ds, sErr)
		clbTransactionAccounts.Items.Clear()
		cmbOneTimeTAcct.Items.Clear()
		' ID 0 is the default-account entry and is selected below, so a one-time plan with no
		' explicit account saves 0.
		cmbOneTimeTAcct.Items.Add(New ComboObj(0, "Default Transaction Account"))

		For Each dr As DataRow In ds.Tables("TA").Rows
			' Each row becomes two separate ComboObj objects with the same ID and label
			' (Ensure2Digits of the ID, a hyphen, then the name), one for each list.
			Dim cbo As New ComboObj(iNull(dr.Item("TAcctID"), 0), Ensure2Digits(sNull(dr.Item("TAcctID"))) & "-" & sNull(dr.Item("TAcctName")))
			clbTransactionAccounts.Items.Add(cbo)
			Dim cboOneTime As New ComboObj(iNull(dr.Item("TAcctID"), 0), Ensure2Digits(sNull(dr.Item("TAcctID"))) & "-" & sNull(dr.Item("TAcctName")))
			cmbOneTimeTAcct.Items.Add(cboOneTime)
		Next
		cmbOneTimeTAcct.SelectedIndex = 0
	End Sub
	''' <summary>
	''' Applies bReadOnly to the editors and the title. The type boxes are ANDed with their current
	''' state, so the lock that LoadForm sets for existing plans is kept.
	''' </summary>
	Private Sub SetFormAttributes()
		Me.chkRecurring.Enabled = Me.chkRecurring.Enabled And Not bReadOnly
		Me.chkOneTime.Enabled = Me.chkOneTime.Enabled And Not bReadOnly

		txtOneTimeAmount.ReadOnly = bReadOnly
		cmbOneTimeTAcct.Enabled = Not bReadOnly
		txtName.ReadOnly = bReadOnly
		chkActive.Enabled = Not bReadOnly

		rDistribution.Enabled = Not bReadOnly
		rManual.Enabled = Not bReadOnly
		nudPercent.ReadOnly = bReadOnly
		txtManualAmount.ReadOnly = bReadOnly

		dtpStart.Enabled = Not bReadOnly
		dtpEnd.Enabled = Not bReadOnly

		clstPostingCodes.Enabled = Not bReadOnly
		btnSave.Enabled = Not bReadOnly

		If bReadOnly Then
			Me.Text = "ACH Payment Plan (READ-ONLY)"
		Else
			Me.Text = "ACH Payment Plan"
		End If

		' Runs after the bReadOnly settings, so a one-time plan can always be confirmed with Save.
		If Me.chkOneTime.Checked Then
			Me.btnSave.Enabled = True
		End If
	End Sub

	Private Sub txtManualAmount_Leave(ByVal sender As Object, _
								ByVal e As System.EventArgs) _
								Handles txtManualAmount.Leave, txtOneTimeAmount.Leave

		Dim tb As TextBox = CType(sender, TextBox)
		' Non-numeric text is left as typed; decNull parses the amount when saving.
		If IsNumeric(tb.Text) Then
			tb.Text = FormatCurrency(tb.Text)
		End If

	End Sub

	Private Sub SomethingChanged(ByVal sender As Object, _
							ByVal e As System.EventArgs) _
							Handles dtpEnd.ValueChanged, txtManualAmount.TextChanged, rManual.CheckedChanged, _
							dtpStart.ValueChanged, txtName.TextChanged, rDistribution.CheckedChanged, chkActive.CheckedChanged, _
							nudPercent.ValueChanged, cmbOneTimeTAcct.SelectedIndexChanged


		' Only a Current plan moves to Changed. An IsNew plan stays IsNew, so btnSave_Click still
		' copies it.
		If Not mPPlan Is Nothing Then
			If Not bIsLoading And (mPPlan.State = Enums.ObjectStates.Current) Then
				mPPlan.State = Enums.ObjectStates.Changed
			End If
		End If

	End Sub
	Private Sub clstPostingCodes_ItemCheck(ByVal sender As Object, _
								  ByVal e As System.Windows.Forms.ItemCheckEventArgs) _
									   Handles clstPostingCodes.ItemCheck

		If Not mPPlan Is Nothing Then
			If Not bIsLoading And (mPPlan.State = Enums.ObjectStates.Current) Then
				mPPlan.State = Enums.ObjectStates.Changed
			End If
		End If


	End Sub


	Private Sub rDistribution_CheckedChanged(ByVal sender As System.Object, _
									  ByVal e As System.EventArgs) Handles rDistribution.CheckedChanged, rManual.CheckedChanged
		' Wired to both radios, so the enabled input follows whichever one is checked.
		nudPercent.Enabled = rDistribution.Checked
		txtManualAmount.Enabled = rManual.Checked
	End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, _
							  ByVal e As System.EventArgs) Handles btnSave.Click
		' A Current plan, untouched since loading, skips the copy entirely, but the dialog still
		' closes with OK.
		If mPPlan.State = Enums.ObjectStates.IsNew Or mPPlan.State = Enums.ObjectStates.Changed Then
			' A one-time plan always has exactly one account, so this prompt only fires for
			' recurring manual plans. Answering No keeps the dialog open before the plan fields
			' are overwritten.
			If (Not chkOneTime.Checked AndAlso rManual.Checked AndAlso (clbTransactionAccounts.CheckedItems.Count = 0 _
				Or clbTransactionAccounts.CheckedItems.Count > 1)) Then
				Dim ans As MsgBoxResult = MsgBox("For manual ACH amounts it is recommended that a specific transaction account is selected, if no transaction account is selected or more than one transaction account is " _
									  & "selected the ACH payment will post to the default transaction account." & vbCrLf _
									  & "Do you wish to continue with the current configuration?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm")
				If ans = MsgBoxResult.No Then
					Exit Sub
				End If
			End If
			' fill in the payment plan
			With mPPlan
				.Name = txtName.Text
				.IsActive = chkActive.Checked
				' If neither type box is checked, the Else branch saves the plan as recurring.
				If chkOneTime.Checked Then
					'The option for a one time ACH.
					.Type = Common_Objects.ACHPaymentPlan.Types.OneTime
					.IsManual = True
					.ManualAmount = decNull(txtOneTimeAmount.Text)
					.Distribution = 0 'zero distribution
					.StartDate = Now
					' The end is one day before the start. For example, a start of today at 09:00
					' gives an end of yesterday at 09:00.
					.EndDate = DateAdd(DateInterval.Day, -1, .StartDate)
					.PostingCodeIDs.Clear()
					.TAcctIDS.Clear()
					' With nothing selected, 0 is stored, the default-account ID.
					If Not cmbOneTimeTAcct.SelectedItem Is Nothing Then
						.TAcctIDS.Add(CType(cmbOneTimeTAcct.SelectedItem, ComboObj).ID)
					Else
						.TAcctIDS.Add(0)
					End If
				Else
					'Option for a recurring ACH payment plan
					.Type = Common_Objects.ACHPaymentPlan.Types.Recurring
					If rDistribution.Checked Then
						.IsManual = False
						.ManualAmount = 0
						' For example, 12.5 in the box stores 0.125.
						.Distribution = nudPercent.Value / 100
					Else
						.IsManual = True
						.ManualAmount = decNull(txtManualAmount.Text)
						.Distribution = 0
					End If

					.StartDate = dtpStart.Value
					If dtpEnd.Checked Then
						.EndDate = dtpEnd.Value
					Else
						' An unchecked end picker stores dNull(), which LoadForm reads back as no
						' end date.
						.EndDate = dNull()
					End If

					' The posting-code and account ID lists are rebuilt from scratch in list
					' order, replacing whatever the plan held.
					.PostingCodeIDs.Clear()
					For Each pc As PostingCode In clstPostingCodes.Items
						If clstPostingCodes.GetItemChecked(clstPostingCodes.Items.IndexOf(pc)) Then
							.PostingCodeIDs.Add(pc.ID)
						End If
					Next
					.TAcctIDS.Clear()
					For Each item As ComboObj In clbTransactionAccounts.Items
						If clbTransactionAccounts.GetItemChecked(clbTransactionAccounts.Items.IndexOf(item)) Then
							.TAcctIDS.Add(item.ID)
						End If
					Next
				End If

			End With
		End If

		Me.DialogResult = Windows.Forms.DialogResult.OK

	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub clbTransactionAccounts_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbTransactionAccounts.ItemCheck
		' Same Current-to-Changed rule as SomethingChanged, applied to account checks.
		If Not mPPlan Is Nothing AndAlso Not bIsLoading Then
			If mPPlan.State = Enums.ObjectStates.Current Then
				mPPlan.State = Enums.ObjectStates.Changed
			End If
		End If
	End Sub

	Private Sub chkRecurring_CheckedChanged(sender As Object, e As EventArgs) Handles chkRecurring.CheckedChanged
		' Checking one type box clears the other. Unchecking a box directly leaves both off.
		pnlRecurring.Enabled = chkRecurring.Checked
		If chkRecurring.Checked Then
			chkOneTime.Checked = False
		End If
	End Sub

	Private Sub chkOneTime_CheckedChanged(sender As Object, e As EventArgs) Handles chkOneTime.CheckedChanged
		pnlOneTime.Enabled = chkOneTime.Checked
		If chkOneTime.Checked Then
			chkRecurring.Checked = False
		End If

	End Sub

	Private Sub frmACHPaymentPlan_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		' Fills the client area with the shared gradient on every repaint.
		ThemeTools.Functions.PaintGradient(ClientRectangle, e)
	End Sub

	Private Sub txtOneTimeAmount_TextChanged(sender As Object, e As EventArgs) Handles txtOneTimeAmount.TextChanged

	End Sub
End Class
