' Applies the user's role permissions to the invoice entry form, fills the line-item grid's
' rental-address and posting-code lookup editors from stored procedures for the current client,
' and provides helpers that run grid, panel and combo box work on the form's UI thread. The
' loaders run only when curClientID is positive, rebuild the form-level lists and then bind them
' to gvILIS columns. Each thread-safe helper checks InvokeRequired and, if needed, calls itself
' again through Me.Invoke with a matching delegate, so the real work runs on the UI thread.
' LoadPermissions reads bIsNewInvoice, bReadOnly and mCanSelectEmployeeAsPayee, so these must be
' set before it is called.
Imports Caliber.Exceptions.Notifications
Imports Caliber.BusinessLogicLayer
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Blending
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports AlmeVo
Imports AlmeVo.Enums
Imports APClasses
Imports Caliber.AP.BLL.ServiceTypes
Imports Caliber.AP.BLL.ServiceTypes.AP
Imports Caliber.AP.BLL.Services
Imports Caliber.AP.BLL.Mapper.AP
Imports Caliber.AP.BLL.Data
Imports CaliberDALEnums = Caliber.AP.BLL.Data.Enums
Imports CaliberServicesEnums = Caliber.AP.BLL.Services.Enums
Imports CDI = SharedObjects.CaliberDataIndicators
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Base
Imports Common_Objects.MgrApprovalComboItem
Imports itextsharp.text.pdf
Imports itextsharp.text.xml
Imports Caliber.APApplicationLayer
Imports LoggingService
Imports Serilog
Imports CM = APClasses.AP.CacheManagement

Partial Public Class frmInvoiceEntry
	Inherits DevExpress.XtraEditors.XtraForm

#Region "Permission And Rights Methods"
	Private Sub LoadPermissions()
		' New invoices stay editable even without the Manage Invoices role. bReadOnly is only ever
		' set to True here, so a True value set earlier is kept.
		If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Invoices", True) AndAlso Not bIsNewInvoice Then
			bReadOnly = True
		End If

		If bReadOnly Then
			' Close, Save and the payment details link always go in this list. Save and New is
			' added only for users who may create invoices.
			Dim arEnabledControls As New ArrayList
			arEnabledControls.Add(Me.btnClose)
			arEnabledControls.Add(btnSave)
			arEnabledControls.Add(Me.lnkPaymentDetails)
			If SharedObjects.Globals.gUsr.CheckRoleProperty("Create Invoices", True) Then
				arEnabledControls.Add(btnSaveNew)
			End If
			SharedObjects.Functions.RecurseReadonlyControls(Me, arEnabledControls)
			' The grid columns are locked one by one, separately from the pass over the form's
			' controls.
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colCostCenter, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colCode, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colVendorCredit, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colExpenseGLAccount, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colExtendedPrice, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colPostingDate, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colQuantity, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colUnitPrice, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colAdjustment, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colManualVendorCredit, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colDescription, True)
			SetDGColumnReadOnly_THREADSAFE(dgILIS, colLongDescription, True)
		End If
		' Each status checkbox can only be turned off here, never on. One that is already disabled
		' stays disabled, and an enabled one is disabled when the user lacks the matching role.
		If chkAPApproved.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as AP", True) Then chkAPApproved.Enabled = False
		If chkBoardApproved.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as Board Member", True) Then chkBoardApproved.Enabled = False
		If chkMgrApproved.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Approve Invoices as Manager", True) Then chkMgrApproved.Enabled = False
		If chkOnHold.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Place Invoices on Hold", True) Then chkOnHold.Enabled = False
		If chkPostToGL.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Post Invoices to GL", True) Then chkPostToGL.Enabled = False
		If chkReadyToPay.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Ready To Pay", True) Then chkReadyToPay.Enabled = False
		If chkReceived.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Received", True) Then chkReceived.Enabled = False
		If chkRejected.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Reject Invoices", True) Then chkRejected.Enabled = False
		If chkValidated.Enabled AndAlso Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Validated", True) Then chkValidated.Enabled = False
		' These toolbar and button states are set straight from the role, so they replace whatever
		' state they had before.
		bbiAddNewInvoice.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Create Invoices", True)
		btnSaveNew.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Create Invoices", True)
		bbiVoidInvoice.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Void Invoices", True)
		bbiMAkePayment.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Pay Invoices", True)
		' Having either the recurring role or the memorized role is enough to enable the recurring
		' panel.
		If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Recurring Invoices", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Memorized Invoices", True) Then
			pnlRecurring.Enabled = True
		Else
			pnlRecurring.Enabled = False
		End If
		rEmployee.Enabled = mCanSelectEmployeeAsPayee
	End Sub
#End Region

#Region "SetTheme"

	Private Sub SetClientEnabled(bEnabled As Boolean)
		SetControlEnable_THREADSAFE(Me.cboClients, bEnabled)
		SetControlEnable_THREADSAFE(Me.cboCodes, bEnabled)
	End Sub
#End Region

#Region "Control Populators"
	''' <summary>
	''' Rebuilds mArRentalOwners from the owners query and uses it as the lookup editor of the
	''' Rental Address column.
	''' </summary>
	Private Sub LoadRentalAccounts(ByVal LoadingThreaded As Boolean)
		Try
			If curClientID > 0 Then
				mDSOwners = New DataSet
				Dim sSQL As String = ""
				Dim sError As String = ""
				sSQL = "EXEC [LoadRentalOwnersForAP] " & xNullFunctions.iNull(curClientID, 1, True)
				' On failure the error is shown and the method exits. mDSOwners is left as a new
				' empty DataSet, and mArRentalOwners and the column editor keep their earlier
				' values.
				If Not Globals.DT.SelectFill(sSQL, "OWNERS", mDSOwners, sError) Then
					Common_Objects.Globals.MessageBox_THREADSAFE(Me, sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Exit Sub
				End If
				mArRentalOwners = New ArrayList
				' The default RentalOwnerAP goes first, so the lookup offers a blank choice before
				' the real owners.
				mArRentalOwners.Add(New SharedObjects.RentalOwnerAP())

				For Each drOwner As DataRow In mDSOwners.Tables("OWNERS").Rows
					Dim ROAP As New SharedObjects.RentalOwnerAP(drOwner)
					mArRentalOwners.Add(ROAP)
				Next

				' The lookup shows DisplayText and stores RelevantUnitAccountID in the cell.
				gvILIS.Columns("Rental Address").ColumnEdit = BuildRepositoryLookupItem(mArRentalOwners, "DisplayText", "RelevantUnitAccountID", "DisplayText", True)
			End If
		Catch ex As Exception
			' Exceptions are logged as warnings and not rethrown, so the grid keeps its earlier
			' editor.
			_logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Warning(ex, ex.Message)
		End Try
	End Sub

	''' <summary>
	''' FsThemeFix runs on both paths. On a query failure it runs before the early exit; otherwise
	''' it runs after the Try block, even when an exception was logged.
	''' </summary>
	Private Sub LoadPostingCodes(ByVal LoadingThreaded As Boolean)
		Try
			If curClientID > 0 Then
				Dim dsPC As New DataSet
				Dim sSQL As String = ""
				Dim sError As String = ""

				sSQL = "EXEC [LoadRentalAPPostingCodes] " & xNullFunctions.iNull(curClientID, 1, True)
				If Not Globals.DT.SelectFill(sSQL, "PC", dsPC, sError) Then
					Common_Objects.Globals.MessageBox_THREADSAFE(Me, sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
					FsThemeFix()

					Exit Sub
				End If

				mARPostingCodes = New ArrayList
				For Each drPostingCodes As DataRow In dsPC.Tables("PC").Rows
					' Each ListItem pairs the PostingCode text with the PostingCodeID value. Null
					' fields become the defaults passed to sNull and iNull.
					Dim pcArr As New Common_Objects.ListItem(xNullFunctions.sNull(drPostingCodes("PostingCode"), 0, True), (xNullFunctions.iNull(drPostingCodes("PostingCodeID"), 0, True)))
					mARPostingCodes.Add(pcArr)
				Next

				' Posting codes have no blank first entry, unlike the rental owner list.
				gvILIS.Columns("Posting Code").ColumnEdit = BuildRepositoryLookupItem(mARPostingCodes, "Text", "Value", "Posting Code", False)
			End If
		Catch ex As Exception
			_logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Warning(ex, ex.Message)
		End Try
		FsThemeFix()
	End Sub

#End Region

#Region "Threadsafety Helper Methods"

	Private Delegate Sub DEL_SetDGDataSource(dg As GridControl, dt As DataTable)

	''' <summary>
	''' Binds the table as the grid's DataSource on the UI thread.
	''' </summary>
	Private Sub SetDGDataSourceThreadSafe(dg As GridControl, dt As DataTable)
		Try
			If dg.InvokeRequired Then
				Dim d As New DEL_SetDGDataSource(AddressOf SetDGDataSourceThreadSafe)
				' Invoke blocks until the UI thread has bound the grid. Exceptions from either
				' path are logged as errors and not rethrown.
				Me.Invoke(d, New Object() {dg, dt})
			Else
				dg.DataSource = dt
			End If
		Catch ex As Exception
			_logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, ex.Message)
		End Try
	End Sub


	Private Delegate Sub DEL_UpdatePanel(pnl As Panel)

	''' <summary>
	''' When called from a worker thread, FsThemeFix runs twice: once inside the invoked call on the
	''' UI thread, and again on the calling thread after Invoke returns.
	''' </summary>
	Private Sub UpdatePanel_THREADSAFE(pnl As Panel)
		If pnl.InvokeRequired Then
			Dim d As New DEL_UpdatePanel(AddressOf UpdatePanel_THREADSAFE)
			Me.Invoke(d, New Object() {pnl})
		Else
			pnl.Invalidate()
			pnl.Refresh()
		End If
		FsThemeFix()
	End Sub


	Private Delegate Function DEL_GetInvoiceEntryComboBoxSelectedItem(ByVal cmb As Object) As Object
	''' <summary>
	''' cmb is typed Object, so its members are late-bound and any control exposing InvokeRequired,
	''' SelectedItem and Items works.
	''' </summary>
	Private Function GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(ByVal cmb As Object) As Object
		If cmb.InvokeRequired Then
			Dim d As New DEL_GetInvoiceEntryComboBoxSelectedItem(AddressOf GetInvoiceEntryComboBoxSelectedItemTHREADSAFE)
			Return Me.Invoke(d, New Object() {cmb})
		Else
			' A String selection is matched to the first item with the same ToString text. That
			' item becomes the selection and is returned. For example, a selection of "Check" with
			' an item whose text is "Check" returns that item object. If no item matches, Nothing
			' is returned.
			If TypeOf (cmb.SelectedItem) Is String Then
				For Each itm In cmb.Items
					If cmb.SelectedItem.ToString = itm.ToString Then
						cmb.SelectedItem = itm
						Return itm
					End If
				Next
				Return Nothing
			Else
				Return cmb.SelectedItem
			End If
		End If
	End Function

	Private Delegate Function DEL_GetInvoiceEntryComboBoxItemCount(ByVal cmb As Object) As Integer
	''' <summary>
	''' Returns the number of items in the combo box, read on the UI thread.
	''' </summary>
	Private Function GetInvoiceEntryComboBoxItemCountTHREADSAFE(ByVal cmb As Object) As Integer
		If cmb.InvokeRequired Then
			Dim d As New DEL_GetInvoiceEntryComboBoxItemCount(AddressOf GetInvoiceEntryComboBoxItemCountTHREADSAFE)
			Return Me.Invoke(d, New Object() {cmb})
		Else
			Return cmb.Items.Count
		End If
	End Function

	Private Delegate Function DEL_GetInvoiceEntryComboBoxItem(ByVal ccmb As Object, ByVal index As Integer) As Object
	''' <summary>
	''' The index is not checked here, so an index outside 0 to Count - 1 makes Items throw.
	''' </summary>
	Private Function GetInvoiceEntryComboBoxItemTHREADSAFE(ByVal ccmb As Object, ByVal index As Integer) As Object
		If ccmb.InvokeRequired Then
			Dim d As New DEL_GetInvoiceEntryComboBoxItem(AddressOf GetInvoiceEntryComboBoxItemTHREADSAFE)
			Return Me.Invoke(d, New Object() {ccmb, index})
		Else
			Return ccmb.Items(index)
		End If
	End Function

#End Region

#Region "other"
	Private Function IsOnlineOrManualPaymentMethod() As Boolean
		' AndAlso makes the result False when nothing is selected, before the cast to ListItem is
		' attempted. Otherwise it is True only when the selected value is ManualCheck or Online.
		Return (cboPaymentMethods.SelectedItem IsNot Nothing) AndAlso (CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), Common_Objects.ListItem).Value = PaymentTypes.ManualCheck OrElse CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), Common_Objects.ListItem).Value = PaymentTypes.Online)
	End Function
#End Region
End Class
