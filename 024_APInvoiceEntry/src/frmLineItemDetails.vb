' A modal dialog that shows one invoice line item in editable controls and hands the edited values
' back through public properties. The constructor stores the line item, the caller's GL account
' and cost center lists, the accounting basis and the lock flags. Load then fills the combos,
' copies the item into the controls and applies locking, in that order. Save and Cancel only set
' DialogResult and never write into the line item, so the caller must read the properties after
' the dialog closes.
Imports APClasses
Imports Common_Objects
Imports AlmeVo
Imports System.ComponentModel
Imports ControlsLib
Imports APClasses.clsGLAccount
Imports ThemeTools
Imports SharedObjects

Public Class frmLineItemDetails
	''' <summary>
	''' The line item being shown; when Nothing, Load creates a blank one and copies nothing into
	''' the controls.
	''' </summary>
	Private curLineItem As InvoiceLineItem
	Private arExpenseGLs As New ArrayList
	Private arCostCenters As New ArrayList
	Private mAPBasis As Enums.AccountingBasis
	Private mEditStatus As frmInvoiceEntry.EditStatuses = frmInvoiceEntry.EditStatuses.UnlockEverything
	Private bFullyPaid As Boolean = False
	Private bOnHold As Boolean = False
	Public Sub New(ByRef ili As InvoiceLineItem, ByVal arExp As ArrayList, ByVal arCC As ArrayList, ByVal apB As Enums.AccountingBasis, ByVal es As frmInvoiceEntry.EditStatuses, ByVal fp As Boolean, ByVal OnHold As Boolean)
		InitializeComponent()

		Icon = Favicon

		curLineItem = ili

		arExpenseGLs = arExp
		arCostCenters = arCC

		mAPBasis = apB
		mEditStatus = es
		bFullyPaid = fp
		bOnHold = OnHold
	End Sub
	Private Sub frmLineItemDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' Must run before the selection loops below, because those loops search the combo Items,
		' which are empty until filled here.
		LoadCombos()
		If curLineItem Is Nothing Then
			' For a new item every control keeps its designer value, including the posting date
			' picker's enabled state.
			curLineItem = New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
		Else
			With curLineItem
				txtVendorCode.Text = .VendorCode
				txtDescription.Text = .Description
				txtLongDescription.Text = .LongDescription
				chk1099Item.Checked = .Is1099Item
				' The box is checked if either flag is set, and the VendorCredit property returns
				' only this single combined value.
				chkVendorCredit.Checked = .ManualVendorCredit Or .VendorCredit
				For Each li As ListItem In cboExpenseGLAccounts.Items
					' If no entry's Value matches, the combo stays unselected and
					' ExpenseGLAccountID later returns 0.
					If .ExpenseGLAccountID = li.Value Then
						cboExpenseGLAccounts.SelectedItem = li
						Exit For
					End If
				Next
				For Each cci As ListItem In cboCostCenters.Items
					If .CostCenterID = cci.Value Then
						cboCostCenters.SelectedItem = cci
						Exit For
					End If
				Next
				txtQuantity.Text = .Quantity
				txtUnitOfMeasure.Text = .UnitOfMeasure
				txtUnitPrice.Text = FormatCurrency(.UnitPrice)
				txtAdjustment.Text = FormatCurrency(.Adjustment)
				txtAmount.Text = FormatCurrency(.Amount)
				txtWorkOrder.Text = .WorkOrderNumber
				' The stored posting date is shown and editable only on accrual basis with a date
				' after the dNull result. Otherwise the picker shows Today and is disabled; on
				' cash basis it is also hidden below.
				If mAPBasis = Enums.AccountingBasis.Accrual_Basis And .PostingDate > dNull(Nothing, 0, True) Then
					dtpPostingDate.Value = .PostingDate
					dtpPostingDate.Enabled = True
				Else
					dtpPostingDate.Value = Today
					dtpPostingDate.Enabled = False
				End If
			End With
		End If

		lblPostingDate.Visible = (mAPBasis = Enums.AccountingBasis.Accrual_Basis)
		dtpPostingDate.Visible = (mAPBasis = Enums.AccountingBasis.Accrual_Basis)

		' Must run after the picker's Enabled is set above, because the UnlockEverything case ANDs
		' that value with the hold flag rather than replacing it.
		SetSettingsBasedOnEditStatus()
	End Sub
	Private Sub SetSettingsBasedOnEditStatus()
		Select Case mEditStatus
			Case frmInvoiceEntry.EditStatuses.UnlockEverything
				' Each expression here depends on the hold flag, so a held invoice locks every
				' field in this case.
				cboCostCenters.Enabled = True And (Not bOnHold)
				cboExpenseGLAccounts.Enabled = True And (Not bOnHold)
				txtAmount.ReadOnly = False Or bOnHold
				dtpPostingDate.Enabled = dtpPostingDate.Enabled And (Not bOnHold)
				txtQuantity.ReadOnly = False Or bOnHold
				txtUnitPrice.ReadOnly = False Or bOnHold
				txtAdjustment.ReadOnly = False Or bOnHold

				txtVendorCode.ReadOnly = False Or bOnHold
				txtDescription.ReadOnly = False Or bOnHold
				chk1099Item.Enabled = True And (Not bOnHold)
				txtUnitOfMeasure.ReadOnly = False Or bOnHold
				txtWorkOrder.ReadOnly = False Or bOnHold
			' Money fields, account and cost center are locked. The descriptive fields stay
			' editable unless the invoice is fully paid or on hold.
			Case frmInvoiceEntry.EditStatuses.GLItemsExist
				cboCostCenters.Enabled = False
				cboExpenseGLAccounts.Enabled = False
				txtAmount.ReadOnly = True
				dtpPostingDate.Enabled = False
				txtQuantity.ReadOnly = True
				txtUnitPrice.ReadOnly = True
				txtAdjustment.ReadOnly = True
				If bFullyPaid Then
					txtVendorCode.ReadOnly = True
					txtDescription.ReadOnly = True
					chk1099Item.Enabled = False
					txtUnitOfMeasure.ReadOnly = True
					txtWorkOrder.ReadOnly = True
				Else
					txtVendorCode.ReadOnly = False Or bOnHold
					txtDescription.ReadOnly = False Or bOnHold
					chk1099Item.Enabled = True And (Not bOnHold)
					txtUnitOfMeasure.ReadOnly = False Or bOnHold
					txtWorkOrder.ReadOnly = False Or bOnHold
				End If
				chkVendorCredit.Enabled = False
			' Every listed control is locked whatever the paid and hold flags say.
			Case frmInvoiceEntry.EditStatuses.ReadOnly
				cboCostCenters.Enabled = False
				cboExpenseGLAccounts.Enabled = False
				txtAmount.ReadOnly = True
				dtpPostingDate.Enabled = False
				txtQuantity.ReadOnly = True
				txtUnitPrice.ReadOnly = True
				txtAdjustment.ReadOnly = True

				txtVendorCode.ReadOnly = True
				txtDescription.ReadOnly = True
				chk1099Item.Enabled = False
				txtUnitOfMeasure.ReadOnly = True
				txtWorkOrder.ReadOnly = True
				chkVendorCredit.Enabled = False
		End Select
	End Sub
	Private Sub LoadCombos()
		' Clearing first keeps a repeated call from duplicating entries. The caller's ListItem
		' objects are added directly, not copied.
		cboExpenseGLAccounts.Items.Clear()
		cboCostCenters.Items.Clear()

		' The typed For Each throws InvalidCastException if either list holds anything other than
		' ListItem.
		For Each glaLI As ListItem In arExpenseGLs
			cboExpenseGLAccounts.Items.Add(glaLI)
		Next
		For Each cciLI As ListItem In arCostCenters
			cboCostCenters.Items.Add(cciLI)
		Next
	End Sub
	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
		' On a modal form, setting DialogResult closes it, and the caller then reads the
		' properties below.
		DialogResult = DialogResult.OK
	End Sub
	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
		DialogResult = DialogResult.Cancel
	End Sub
	Public Property CostCenterID() As Integer
		Get
			Dim TheID As Integer = 0
			' Returns 0 when nothing is selected, so 0 also covers a line item whose ID had no
			' matching entry.
			If cboCostCenters.SelectedItem IsNot Nothing Then TheID = DirectCast(cboCostCenters.SelectedItem, ListItem).Value
			Return TheID
		End Get
		Set(value As Integer)
			' A value with no matching entry leaves the current selection unchanged.
			For Each li As ListItem In cboCostCenters.Items
				If li.Value = value Then
					cboCostCenters.SelectedItem = li
					Exit For
				End If
			Next
		End Set
	End Property
	Public Property Description() As String
		Get
			Return txtDescription.Text.Trim
		End Get
		Set(value As String)
			txtDescription.Text = value
		End Set
	End Property
	Public Property LongDescription() As String
		Get
			Return txtLongDescription.Text.Trim
		End Get
		Set(value As String)
			txtLongDescription.Text = value
		End Set
	End Property
	Public Property ExpenseGLAccountID() As Integer
		Get
			Dim TheID As Integer = 0
			If cboExpenseGLAccounts.SelectedItem IsNot Nothing Then TheID = DirectCast(cboExpenseGLAccounts.SelectedItem, ListItem).Value
			Return TheID
		End Get
		Set(value As Integer)
			For Each li As ListItem In cboExpenseGLAccounts.Items
				If li.Value = value Then
					cboExpenseGLAccounts.SelectedItem = li
					Exit For
				End If
			Next
		End Set
	End Property
	Public Property Is1099Item() As Boolean
		Get
			Return chk1099Item.Checked
		End Get
		Set(value As Boolean)
			chk1099Item.Checked = value
		End Set
	End Property
	Public Property VendorCredit() As Boolean
		Get
			Return chkVendorCredit.Checked
		End Get
		Set(value As Boolean)
			chkVendorCredit.Checked = value
		End Set
	End Property
	Public Property VendorCode() As String
		Get
			' Unlike the other text properties, this one is not trimmed.
			Return txtVendorCode.Text
		End Get
		Set(value As String)
			txtVendorCode.Text = value
		End Set
	End Property
	''' <summary>
	''' The money fields are returned as trimmed text, and Load wrote them with FormatCurrency. An
	''' unedited 12.5 therefore comes back as currency text such as "$12.50" in the current culture,
	''' so the caller must parse it.
	''' </summary>
	Public Property Adjustement() As String
		Get
			Return txtAdjustment.Text.Trim
		End Get
		Set(value As String)
			txtAdjustment.Text = value
		End Set
	End Property
	Public Property Amount() As String
		Get
			Return txtAmount.Text.Trim
		End Get
		Set(value As String)
			txtAmount.Text = value
		End Set
	End Property
	Public Property Quantity() As String
		Get
			Return txtQuantity.Text.Trim
		End Get
		Set(value As String)
			txtQuantity.Text = value
		End Set
	End Property
	Public Property UnitOfMeasure() As String
		Get
			Return txtUnitOfMeasure.Text.Trim
		End Get
		Set(value As String)
			txtUnitOfMeasure.Text = value
		End Set
	End Property
	Public Property UnitPrice() As String
		Get
			Return txtUnitPrice.Text.Trim
		End Get
		Set(value As String)
			txtUnitPrice.Text = value
		End Set
	End Property
	Public Property WorkOrder() As String
		Get
			Return txtWorkOrder.Text.Trim
		End Get
		Set(value As String)
			txtWorkOrder.Text = value
		End Set
	End Property

	Private Sub frmLineItemDetails_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
		' The gradient is redrawn over the client area on every Paint event.
		PaintGradient(ClientRectangle, e)
	End Sub
End Class
