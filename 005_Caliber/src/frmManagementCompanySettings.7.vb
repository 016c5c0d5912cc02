' Copies the edited values on the management company settings form back into the shared gMgmtCO
' object and saves them. After a successful save it runs follow-up work: it saves preferred
' languages through a stored procedure with table inputs, replaces a LogoChanged marker row in
' Settings, saves the header logo, and removes payment types whose automation flag was just turned
' off. Event handlers keep dependent controls consistent, show a sample account number, and filter
' or reorder the language checklist held in lstLanguages. The header logo picker checks image size
' and keeps the chosen or removed HeaderLogo in pbHeader.Tag. Dialogs are skipped while bIsLoading
' is set.
Imports Caliber
Imports System, System.Text, System.IO, System.Data, System.Data.OleDb, System.ComponentModel
Imports System.Drawing.Image, System.Drawing.Bitmap
Imports AlmeVo.Enums, AlmeVo.Globals, AlmeVo.frmBaseDialog
Imports AlmeVo.xDateFunctions, AlmeVo.DateFunctions, AlmeVo.CryptoFunctions, AlmeVo.xStringFunctions, AlmeVo.xNullFunctions, AlmeVo.StringFunctions
Imports CommonObjects.Common
Imports Common_Objects
Imports CaliberData
Imports DevExpress.XtraEditors.Controls
Namespace Global.Caliber

Partial Public Class frmManagementCompanySettings
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' gMgmtCO is changed in place before Save is called, so if Save fails the dialog stays open
	''' and the object still holds the edited values. Some steps write to the database before Save:
	''' the auto-fines SQL runs as soon as the user answers Yes.
	''' </summary>
	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Dim eMsg As String = ""
		Dim eResult As String = ""
		' The old automation flags are read before the With block overwrites them. They are needed
		' after the save to detect an on-to-off change, which is the only case where payment types
		' are removed.
		Dim wasVeltalixEnabled As Boolean = gMgmtCO.AllowVeltalixPayAutomation
		Dim wasAvidPayEnabled As Boolean = gMgmtCO.AllowAvidPayAutomation


		With gMgmtCO
			.Name = txtName.Text
			.Address = New CommonClasses.Address("", txtAddress1.Text, txtAddress2.Text, txtCity.Text, txtState.Text, txtZip.Text, txtCountry.Text)
			.Phone = txtPhone.Text
			.Fax = txtFax.Text
			'Blank picture means the management company has no logo
			If pb1.Image.Tag = "nopicture" Then
				.Logo = Nothing
			Else
				.Logo = CType(pb1.Image, Bitmap)
			End If
			.StatementCombineTAccts = chkCombineTAccts.Checked
			.StatementGroupSubTotal = chkGroupSubTotal.Checked
			' The combo index is stored as it is, so the order of the cboFrequencies items must
			' match the stored frequency values.
			.StatementFrequency = cboFrequencies.SelectedIndex
			' The posting day list starts at day 1, so index 0 is stored as day 1 and index 27 as
			' day 28.
			.StatementDay = cboPostingDays.SelectedIndex + 1
			.DefaultStatementLateDay = cmbDefaultStatementLateDay.SelectedIndex + 1
			If rdoFixedLateFee.Checked Then
				.LateFeeType = Client.LateFeeTypes.Fixed
				' An empty fee box is stored as 0, and so is the other fee type.
				.DefaultStatementFixedLateFee = CDec(decNull(txtDefaultStatmentFixedLateFee.Text,,, Nothing))
				.DefaultStatementPercentageLateFee = 0
			Else
				.LateFeeType = Client.LateFeeTypes.Percentage
				.DefaultStatementFixedLateFee = 0
				.DefaultStatementPercentageLateFee = CDec(decNull(txtPercentLateFee.Text,,, Nothing))
			End If
			.StatementZeroBalance = chkZeroBalance.Checked
			.StatementACH = chkACHStatements.Checked
			.StatementNote = txtStatementNote.Text
			' The radio group index is stored directly as the closing type. Reordering its items
			' would change what existing values mean.
			.PeriodClosingType = rgClosingProcess.SelectedIndex

			.MaintenanceCompany = chkMaintCo.Checked
			.DefaultSalesTaxOnLabor = chkDefaultSalesTax.Checked
			.UsePaylease = chkPayleaseEnable.Checked
			.PayleaseMgmtCoID = txtMgmtCoID.Text
			.PostingLimitDays = CInt(nudNumberofDays.Value)

			' A new settings object replaces the old one on every save. Any CashAPGLPostSettings
			' field that is not set here falls back to its default.
			.CashAPGLDescriptionSetting = New CashAPGLPostSettings
			With .CashAPGLDescriptionSetting
				.IncludeCheckNumber = chkIncludeCheckNumber.Checked
				.IncludeInvoiceNumber = chkIncludeInvoiceNumber.Checked
				.IncludeLineItemDesc = chkIncludeLineItemDescription.Checked
				.IncludePayee = chkIncludePayee.Checked
				.IncludePaymentString = chkIncludePaymentString.Checked
				.IncludeInvoiceAmount = chkIncludeInvoiceAmount.Checked
			End With
			' If none of the four radios is checked, AccountNumberSetting keeps its previous
			' value.
			If rAClientPrefix.Checked Then
				.AccountNumberSetting = AccountNumberSettings.ClientPrefixSetting
			ElseIf rAGroupPrefix.Checked Then
				.AccountNumberSetting = AccountNumberSettings.GroupPrefixSetting
			ElseIf rANone.Checked Then
				.AccountNumberSetting = AccountNumberSettings.NoPrefixSetting
			ElseIf rManual.Checked Then
				.AccountNumberSetting = AccountNumberSettings.NoSetting
			End If

			'Save the minimum number of digits
			If .AccountNumberSetting <> AccountNumberSettings.NoSetting Then
				.AccountNumberMinLength = CInt(nudMinLength.Value)
				.UseDelimiter = chkUseDelimiter.Checked
			Else
				' With manual numbering the stored minimum length is left as it was, and only the
				' delimiter is forced off.
				.UseDelimiter = False
			End If

			.UseSuffix = chkUseSuffix.Checked
			.AchStatementNote = txtACHNote.Text.Trim()
			.EnableCentralDisbursing = chkCentralDisbursing.Checked
			' The portal flag can never be saved as on while gCaliberExpress is set.
			.UseCaliberWeb2 = chkCaliberWeb.Checked And Not gCaliberExpress
			.EnableThirdPartyVendorPayments1 = chkEnableThirdParty1.Checked
			.EnableDelinquencyInterest = chkAllowDelinquencyInterest.Checked
			.TrackVendorInsurance = chkTrackVendorInsurance.Checked
			' This option can only be saved as on while vendor insurance tracking is on. The
			' checkbox handler for tracking enforces the same rule in the UI.
			.NoInsuranceIsExpired = chkNoInsuranceSameAsExpired.Checked And .TrackVendorInsurance
			.UseWordPrintDialog = chkUseWordPrintDialog.Checked
			.UseRental = chkUseRental.Checked
			.APAppendLongDesc1 = chkAppendLongDescription.Checked
			.DoubleNamesForCouponsAndStatements = chkUseDoubleNamesForStatementsAndCouponsOutputs.Checked
			.AssignUsersBasedOnCostCenters = chkAssignUsersBasedOnCostCenters.Checked
			.UseiColligoIntegration = chkiColligo.Checked
			' The always-generate-new-matters option is kept only while the integration itself is
			' enabled.
			If .UseiColligoIntegration Then
				.iColligoAlwaysGenerateNewMatters = chkiColligoAlwaysGenerateNewMatters.Checked
			Else
				.iColligoAlwaysGenerateNewMatters = False
			End If

			'populate the field UseOfficialAddressOnChecks in the command object
			.UseOfficialAddressOnChecks = chkUseOfficialAddressOnChecks.Checked

			'Abbreviate Stub
			.UseAbbreviatedStubInformation = chkAbbreviateStubInformation.Checked

			.NSFFee = CDec(decNull(txtNSFFee.Text,,, Nothing))
			' The prompt appears only when auto fines go from off to on. It must run before
			' .AutoFines is overwritten a few lines below, or the off-to-on check would never be
			' true.
			If (Not gMgmtCO.AutoFines) And chkAutoFines.Checked Then
				If MsgBox("If you have any open violations or recently closed violations (that could be reopened), what would you like Telmevia to do with them?" & vbCrLf & vbCrLf &
						  "     YES = Telmevia will set these violations to allow auto fines" & vbCrLf &
						  "                 starting today." & vbCrLf & vbCrLf &
						  "      NO = These violations will be left at their current state " & vbCrLf &
						  "                 (default is to NOT auto fine) and will need to be checked" & vbCrLf &
						  "                 manually as needed." & vbCrLf & vbCrLf &
						  "NOTE: New violations will always be set to allow auto fines.", vbYesNo + vbQuestion, "How To Handle Existing Violations") = vbYes Then
					eResult = ""
					eMsg = "EXEC SetAllOpenViolationsToAllowAutoFines"

					DT.ExecuteSQL(eMsg, eResult, Nothing)

				End If
			End If
			.PromptForVendorRating = chkVendorRating.Checked
			.AutoFines = chkAutoFines.Checked

			' The same flag later drives the LogoChanged settings row, so both must see the same
			' value during one save.
			If bPhoto1Changed Then .LogoLastChangeDate = Now

			.Website = txtWebsite.Text

			' A null EditValue is stored as an empty string rather than Nothing.
			If txtBeneficialOwnerName.EditValue IsNot Nothing Then
				.BankingBeneficialOwner = txtBeneficialOwnerName.EditValue.ToString
			Else
				.BankingBeneficialOwner = String.Empty
			End If

			.EnableSendLetterOnClose = chkEnableSendLetterOnClose.Checked

			.SendStatementsAllPrimary = chkSendStatementsAllPrimary.Checked
			.IncludeQRCodeStatements = chkIncludeQRCodeStatements.Checked

			.AllowVeltalixPayAutomation = chkEnableVeltalixPayAutomation.Checked
			.AllowAvidPayAutomation = chkEnableAvidPayAutomation.Checked

			.APAutomation_EnablePostToGL = chkEnablePostToGL.Checked
			' The combo index is cast straight to APAutomationDate, so the item order must match
			' the enum values. With no selection the index is -1, and that cast value is stored.
			.APAutomation_PostToGLDate = CType(cboPostToGLDate.SelectedIndex, APAutomationDate)
			.APAutomation_EnableAPApproval = chkEnableAPApproval.Checked
			.APAutomation_APApprovalDate = CType(cboAPApprovalDate.SelectedIndex, APAutomationDate)
			.APAutomation_EnableManagerApproval = chkEnableManagerApproval.Checked
			.APAutomation_ManagerApprovalDate = CType(cboManagerApprovalDate.SelectedIndex, APAutomationDate)


			' The follow-up steps run only after the main save succeeds. Failures in the language
			' or header logo saves only show a warning, and the dialog still closes with OK.
			If .Save(eMsg) Then
				'Further save Languages
				If Not SaveLanguages(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Saving Preferred Languages")

				'If the logo was changed, replace the LogoChanged setting so that statements can mark the new logo.
				If bPhoto1Changed Then
					' Deleting before inserting leaves exactly one LogoChanged row, with the value
					' '1', however many times the logo has changed.
					eResult = ""
					eMsg = "DELETE FROM Settings WHERE SettingName = 'LogoChanged'"

					DT.ExecuteSQL(eMsg, eResult, Nothing)

					eResult = ""
					eMsg = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('LogoChanged', '1')"
					DT.ExecuteSQL(eMsg, eResult, Nothing)
				End If

				Common_Objects.Globals.gMgmtCoState = .Address.State
				If Not SaveHeaderLogo(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Saving Header Logo")

				'Update MgmtCo Payment Options
				Dim defaultPaymentOptions = gMgmtCO.AcceptedPaymentTypes
				If gMgmtCO.AllowVeltalixPayAutomation = False Then
					If wasVeltalixEnabled = True Then
						Dim veltalixPayID = CType(PaymentTypes.Veltalix, Integer)
						' The attribute value can be Nothing, in which case this payment type
						' leaves the total unchanged.
						Dim telmeviaPaymentAttributeValue = AlmeVo.EnumExtensions.GetValueFromCustomAttribute(CType(veltalixPayID, PaymentTypes), Nothing)
						If telmeviaPaymentAttributeValue IsNot Nothing Then
							defaultPaymentOptions = defaultPaymentOptions - Integer.Parse(telmeviaPaymentAttributeValue)
						End If
					End If
				End If
				If gMgmtCO.AllowAvidPayAutomation = False Then
					If wasAvidPayEnabled = True Then
						Dim avidPayID = CType(PaymentTypes.Avid, Integer)
						Dim telmeviaPaymentAttributeValue = AlmeVo.EnumExtensions.GetValueFromCustomAttribute(CType(avidPayID, PaymentTypes), Nothing)
						If telmeviaPaymentAttributeValue IsNot Nothing Then
							defaultPaymentOptions = defaultPaymentOptions - Integer.Parse(telmeviaPaymentAttributeValue)
						End If
					End If
				End If
				' The update runs only when a subtraction actually changed the total.
				If defaultPaymentOptions <> gMgmtCO.AcceptedPaymentTypes Then gMgmtCO.UpdateAcceptedPaymentTypes(defaultPaymentOptions)

				MsgBox("The Management Company settings have been saved.", MsgBoxStyle.Information, "Settings Saved")
				' Setting DialogResult closes the form when it is shown modally and reports
				' success to the caller.
				Me.DialogResult = Windows.Forms.DialogResult.OK
			Else
				MsgBox("An error occurred while attempting to save these settings.  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "Save Error")
			End If
		End With
	End Sub

	''' <summary>
	''' Builds two one-column ID tables from the Tag of each language item: checked items go to the
	''' available table and unchecked items to the unavailable one. Items in the Indeterminate state
	''' go into neither table. The tables are passed to the stored procedure as table parameters
	''' keyed by their parameter names. The procedure's result is returned, and eMsg carries any
	''' error text back to btnSave_Click.
	''' </summary>
	Private Function SaveLanguages(ByRef eMsg As String) As Boolean
		SaveLanguages = False

		Dim tableParameters As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable)

		'Setup AvailableLanguages Data Table instance
		Dim tAvailableLanguages As New DataTable("AvailableLanguages")
		tAvailableLanguages.Columns.Add("ID", GetType(Integer))
		tableParameters.Add("@AvailableLanguagesIDs", tAvailableLanguages)

		'Setup UnavailableLanguages Data Table instance
		Dim tUnavailableLanguages As New DataTable("UnavailableLanguages")
		tUnavailableLanguages.Columns.Add("ID", GetType(Integer))
		tableParameters.Add("@UnavailableLanguagesIDs", tUnavailableLanguages)

		'Populate Collections
		Dim checkedLanguages() As CheckedListBoxItem = lstLanguages.Where(Function(item) item.CheckState = CheckState.Checked).ToArray()

		For Each language In checkedLanguages
			tAvailableLanguages.Rows.Add(language.Tag)
		Next

		Dim unCheckedLanguages() As CheckedListBoxItem = lstLanguages.Where(Function(item) item.CheckState = CheckState.Unchecked).ToArray()

		For Each language In unCheckedLanguages
			tUnavailableLanguages.Rows.Add(language.Tag)
		Next

		'Data Access
		Dim parameters() As OleDbParameter = New ArrayList().ToArray(GetType(OleDbParameter))
		Return DT.ExecuteSPWithTableInputs(tableParameters, parameters, "UpdateLaguanges", eMsg)
	End Function

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	''' <summary>
	''' Shared by all four numbering radios. Manual entry disables the numbering options group, and
	''' "no prefix" forces the delimiter off because there is nothing to separate.
	''' </summary>
	Private Sub rAClientPrefix_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rAGroupPrefix.CheckedChanged, rManual.CheckedChanged, rANone.CheckedChanged, rAClientPrefix.CheckedChanged
		GroupBox2.Enabled = Not rManual.Checked
		'If there is no prefix then no delimiter
		If rANone.Checked Then
			chkUseDelimiter.Checked = False
			chkUseDelimiter.Enabled = False
		Else
			If Not rManual.Checked Then chkUseDelimiter.Enabled = True
		End If
	End Sub

	''' <summary>
	''' Builds the sample label from the prefix, the delimiter, zero padding, a final "1", and an
	''' optional "-01" suffix. Padding stops at the minimum length minus 1, or minus 4 with the
	''' suffix, so the whole sample is at least the minimum length. Example with delimiter "-" and
	''' length 8: "CCC-" is padded to "CCC-000" and then becomes "CCC-0001". With the suffix it
	''' becomes "CCC-1-01".
	''' </summary>
	Private Sub Selection_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rAGroupPrefix.CheckedChanged, nudMinLength.ValueChanged, rManual.CheckedChanged, rANone.CheckedChanged, rAClientPrefix.CheckedChanged, chkUseDelimiter.CheckedChanged, chkUseSuffix.CheckedChanged
		Dim eStr As String = ""
		Dim lDelimiter As String = ""

		'Added delimiter checks here because sample account should show delimiters on both new account and create accounts screens
		If (Not gMgmtCO Is Nothing) And Not rANone.Checked Then lDelimiter = gMgmtCO.AccountNumberDelimiter

		If rAClientPrefix.Checked Then
			eStr = "CCC"
		ElseIf rAGroupPrefix.Checked Then
			eStr = "GGG"
		ElseIf rManual.Checked Then
			lblSample.Text = "Manual Entry"
			Exit Sub
		End If

		eStr += lDelimiter

		'Save the minimum number of digits
		Dim lSeq As Integer = eStr.Length
		' IIf returns Object, so the subtraction is evaluated late-bound on every loop pass.
		Do While lSeq < nudMinLength.Value - IIf(chkUseSuffix.Checked, 4, 1)
			eStr += "0"
			lSeq += 1
		Loop

		eStr += "1"

		If chkUseSuffix.Checked Then eStr += "-01"

		lblSample.Text = "Sample Number: " & eStr
	End Sub


	''' <summary>
	''' The default sales tax option is only meaningful for a maintenance company, so it is disabled
	''' and cleared otherwise.
	''' </summary>
	Private Sub chkMaintCo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		chkDefaultSalesTax.Enabled = chkMaintCo.Checked
		If Not chkMaintCo.Checked Then chkDefaultSalesTax.Checked = False
	End Sub

	''' <summary>
	''' The confirmation appears only when the user checks the box, not while the form loads.
	''' Answering No unchecks the box, which raises the event again with Checked off, so no second
	''' prompt appears.
	''' </summary>
	Private Sub chkTelmeviaWeb_CheckedChanged(sender As Object, e As EventArgs)
		If chkCaliberWeb.Checked And Not bIsLoading Then
			If MsgBox("Checking this checkbox will activate Telmevia Portal and activate those areas within Telmevia that will enable you to configure which Clients you want to have use Telmevia Portal. While checking this checkbox in itself doesn't trigger monthly billing, it will enable users with Administrator privileges to select which clients will use Telmevia Portal, which will trigger monthly billing." & vbCrLf & vbCrLf &
				"Are you sure you want to activate Telmevia Portal?", vbYesNo + vbQuestion, "Confirm Telmevia Portal Activation") = vbNo Then
				chkCaliberWeb.Checked = False
			End If
		End If
	End Sub

	''' <summary>
	''' Only one late fee box is editable at a time, and the other is cleared so that it cannot be
	''' saved by mistake.
	''' </summary>
	Private Sub rdoFixedLateFee_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPercentLateFe.CheckedChanged, rdoFixedLateFee.CheckedChanged
		If rdoFixedLateFee.Checked Then
			txtPercentLateFee.Text = "" : txtPercentLateFee.Enabled = False : txtDefaultStatmentFixedLateFee.Enabled = True
		Else
			txtDefaultStatmentFixedLateFee.Text = "" : txtPercentLateFee.Enabled = True : txtDefaultStatmentFixedLateFee.Enabled = False
		End If

	End Sub

	Private Sub chkPayleaseEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPayleaseEnable.CheckedChanged
		If chkPayleaseEnable.Checked Then txtMgmtCoID.Enabled = True Else txtMgmtCoID.Enabled = False

	End Sub

	Private Sub chkUseEscrowDocs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
	End Sub

	Private Sub frmManagementCompanySettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		ThemeTools.Functions.PaintGradient(ClientRectangle, e)
	End Sub

	''' <summary>
	''' One handler paints the gradient on every tab page, using each page's own client area from
	''' sender.
	''' </summary>
	Private Sub tpAccounting_Paint(sender As Object, e As PaintEventArgs) Handles tpAddress.Paint, tpLogo.Paint, tpStatements.Paint, tpClosingPeriods.Paint,
		tpAccountNumbering.Paint, tpBanking.Paint, tpAccounting.Paint, tpSettings.Paint
		ThemeTools.Functions.PaintGradient(CType(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e)
	End Sub

	''' <summary>
	''' The caution appears only on a user check, not while settings load.
	''' </summary>
	Private Sub chkUseWordPrintDialog_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseWordPrintDialog.CheckedChanged
		If chkUseWordPrintDialog.Checked And Not bIsLoading Then MsgBox("This should only be checked if you've been directed by Telmevia Software support to do so.  This is meant to resolve a very specific issue related to conflicts between Telmevia and certain print management software.  If you are not experiencing such problems or don't use print management software, then checking this checkbox may result in unintended additional steps when printing letters.", MsgBoxStyle.Exclamation, "Caution")
	End Sub

	Private Sub chkTrackVendorInsurance_CheckedChanged(sender As Object, e As EventArgs) Handles chkTrackVendorInsurance.CheckedChanged
		If chkTrackVendorInsurance.Checked Then
			chkNoInsuranceSameAsExpired.Enabled = True
		Else
			chkNoInsuranceSameAsExpired.Enabled = False
			chkNoInsuranceSameAsExpired.Checked = False
		End If
	End Sub

	Private Sub pbHelp_Click(sender As Object, e As EventArgs)

	End Sub
	''' <summary>
	''' Reopens the file dialog until the image fits within 350 by 100 pixels or the user cancels.
	''' Each test Bitmap is disposed right after its size check, and the file is read again later as
	''' raw bytes. An unreadable image throws from the Bitmap constructor, and its message is shown
	''' by the Catch below.
	''' </summary>
	Private Sub SetHeaderShared_Click(sender As Object, e As EventArgs) Handles btnChangeHeaderLogo.Click, cmHeaderLoad.Click
		Try

			Dim imageLoaded = False, bCancel As Boolean = False
			Dim Dialog As New OpenFileDialog() With {.Filter = "Picture files (.bmp, .gif, .jpg)|*.bmp;*.gif;*.jpg"}


			Do Until imageLoaded Or bCancel

				Dim bm As Bitmap
				If Dialog.ShowDialog() = DialogResult.OK Then
					bm = New Bitmap(Dialog.FileName)
					If Not bm Is Nothing Then
						If bm.Height > 100 Or bm.Width > 350 Then
							MsgBox("The selected image does not conform to the 'w: 350px X h: 100px' size constraints.", MsgBoxStyle.Exclamation, gBrandName)
						Else
							imageLoaded = True
						End If
						bm.Dispose()
					End If
				Else
					bCancel = True
				End If
			Loop
			If imageLoaded Then
				' A ClientID of 0 together with the MANAGEMENTCO reference type ties the header
				' logo to the management company rather than to a client.
				Dim img As CommonClasses.HeaderLogo = New CommonClasses.HeaderLogo(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
				img.RefType = ObjectTypes.MANAGEMENTCO
				img.FileName = Dialog.FileName
				img.ClientID = 0
				img.ShowOnReports = True
				' Choosing a new header logo always turns on Show on Reports, both on the object
				' and on the checkbox.
				chkShowOnReports.Checked = True
				img.IsDeleted = False

				Dim tegImg() As Byte = New Byte(0) {}
				' The file is checked again because it could have been removed after the dialog
				' closed.
				If System.IO.File.Exists(img.FileName) Then
					tegImg = IO.File.ReadAllBytes(img.FileName)
				Else
					MsgBox("The selected file no longer exists.", MsgBoxStyle.Exclamation, gBrandName)
					Exit Sub
				End If

				If tegImg IsNot New Integer(0) {} Then img.Logo = tegImg

				' The preview loads from the file path, while pbHeader.Tag keeps the HeaderLogo
				' object with its bytes.
				pbHeader.ImageLocation = img.FileName
				pbHeader.Tag = img

			End If
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Load Header Logo")
		End Try
	End Sub

	''' <summary>
	''' The HeaderLogo stays in pbHeader.Tag, marked as deleted rather than removed, and only the
	''' preview is reset to the initial image.
	''' </summary>
	Private Sub cmHeaderRemove_Click(sender As Object, e As EventArgs) Handles cmHeaderRemove.Click
		If pbHeader.Tag IsNot Nothing AndAlso TypeOf pbHeader.Tag Is CommonClasses.HeaderLogo Then
			Dim landlordHeader As CommonClasses.HeaderLogo = TryCast(pbHeader.Tag, CommonClasses.HeaderLogo)
			If landlordHeader IsNot Nothing Then
				landlordHeader.IsDeleted = True
			End If
		End If
		'Set back to default logo
		pbHeader.ImageLocation = Nothing
		pbHeader.BackgroundImage = pbHeader.InitialImage
	End Sub


	Private Sub btniColligoImportAssociationData_Click(sender As Object, e As EventArgs)

	End Sub

	''' <summary>
	''' A blank or whitespace search shows the full list. Otherwise items whose Description contains
	''' the text, ignoring case, are copied into a new collection. Those are the same item objects,
	''' so check states changed in the filtered view also show in lstLanguages.
	''' </summary>
	Private Sub txtLanguageSearch_EditValueChanged(sender As Object, e As EventArgs) Handles txtLanguageSearch.EditValueChanged
		If String.IsNullOrWhiteSpace(txtLanguageSearch.Text) Then
			SetLanguages(lstLanguages)
		Else
			Dim found As CheckedListBoxItemCollection = New CheckedListBoxItemCollection
			For index As Integer = 0 To lstLanguages.Count - 1
				If lstLanguages(index).Description.IndexOf(txtLanguageSearch.Text, StringComparison.OrdinalIgnoreCase) <> -1 Then
					found.Add(lstLanguages(index))
				End If
			Next
			SetLanguages(found)
		End If
	End Sub

	Private Sub frmManagementCompanySettings_DpiChangedBeforeParent(sender As Object, e As EventArgs) Handles Me.DpiChangedBeforeParent

	End Sub

	''' <summary>
	''' CheckState values sort descending, so Indeterminate items come first, then Checked, then
	''' Unchecked, each group ordered by Value. The display is refreshed only when no search is
	''' active, so a filtered view is left as it is.
	''' </summary>
	Private Sub chkLstLanguages_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles chkLstLanguages.ItemCheck

		'Re-Order the checked listbox items
		Dim items As Object = lstLanguages.OrderByDescending(Function(item) item.CheckState).
			ThenBy(Function(item) item.Value).ToArray()
		lstLanguages.Clear()
		lstLanguages.AddRange(items)

		If String.IsNullOrEmpty(txtLanguageSearch.Text) Then SetLanguages(lstLanguages)

	End Sub

	''' <summary>
	''' Clearing the text triggers the search handler, which shows the full language list again.
	''' </summary>
	Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
		txtLanguageSearch.Text = String.Empty
	End Sub
End Class
End Namespace
