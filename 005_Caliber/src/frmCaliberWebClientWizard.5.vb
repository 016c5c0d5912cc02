' Builds the payment-provider area of the wizard at runtime from the active rows of
' CaliberWebPaymentProviders and handles what the user does with it. Each provider gets a
' top-level enabling checkbox, a "default provider" checkbox, an info link and an indented panel
' holding a 10-digit option and one textbox per provider field. Controls are tied back to their
' data through Tag and through names built from the provider and field IDs, and the later handlers
' find them again by walking pnlProviders.Controls. Propagation reads the checked enabling
' checkboxes and rewrites each chosen client's providers through a stored procedure, and Save
' passes on to the client or master save depending on the view type.
Imports Common_Objects
Imports Common_Objects.CaliberWebSettingsWizardHelper
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports AlmeVo

Partial Public Class frmCaliberWebClientWizard
	Inherits System.Windows.Forms.Form

	' global vars

	Private Sub LoadPaymentProvidersForGlobal()
		Dim message As String = ""

		Try
			Dim ds As New DataSet
			Dim sql As String

			' tp is the left margin and tt is the running top of the next provider row; for
			' example, the first header row sits at y=16, its panel at y=40, and the next header
			' at 40 + panel height + 24.
			Dim tp As Integer = 8
			Dim tt As Integer = 16
			Dim lastBottom As Integer = 0
			Dim lastRight As Integer = 0
			Dim checkboxFont As New Font("Arial", 9, FontStyle.Bold)

			' clear
			mPaymentProvidersForGlobal.Clear()

			' Only active providers are loaded, and the layout order follows DisplayOrder.
			sql = "SELECT * FROM CaliberWebPaymentProviders WHERE Active = 1 ORDER BY DisplayOrder"
			' If the query fails, loading stops with the error shown and the provider list already cleared.
			If Not Globals.DT.SelectFill(sql, "Providers", ds, message) Then
				MsgBox(message, MsgBoxStyle.Exclamation, "Client Caliber Portal Payment Provider Error")
				Exit Sub
			End If

			' populate payment providers
			For Each row As DataRow In ds.Tables("Providers").Rows
				Dim provider As New CaliberWebPaymentProvider(row)

				Dim chk As New TGCheckBox
				Dim chkDefault As New TGCheckBox

				' add to list
				mPaymentProvidersForGlobal.Add(provider)

				' create checkbox
				With chk
					.Name = "chkProvider_" & provider.ProviderID
					' The CalPay suffix is added only on an exact name match, and that name, or
					' any name containing "CalPay", gets the Arial 9 bold font instead of a bold
					' copy of the checkbox's own font.
					.Text = provider.ProviderName & IIf(provider.ProviderName = "Caliber Payment Gateway", " (CalPay™)", "")
					.Font = IIf(provider.ProviderName.Contains("CalPay") Or provider.ProviderName = "Caliber Payment Gateway", checkboxFont, New Font(.Font, FontStyle.Bold))
					.BackColor = Color.Transparent
					' Checked is set here before the CheckedChanged handler is attached, so the
					' initial state from AllowedPaymentProviders does not trigger the removal
					' prompt.
					.Checked = mGlobalSettings.AllowedPaymentProviders.Contains(provider.ProviderID)
					.Tag = provider
					.Location = New Point(tp, tt)
					.Visible = True
					.AutoSize = True
					' add to tab
					pnlProviders.Controls.Add(chk)
				End With
				AddHandler chk.CheckedChanged, AddressOf paymentProviderCheckbox_CheckedChanged

				' create default checkbox
				With chkDefault
					' The handler and GetpnlProviderControl find this box again by the name
					' "rDefault_" plus the provider ID.
					.Name = "rDefault_" & provider.ProviderID
					.Text = "default provider"
					.BackColor = Color.Transparent
					.ForeColor = ForeColor
					.Checked = mGlobalSettings.SelectedPaymentProviders.Contains(provider.ProviderID)
					.Tag = provider
					.Location = New Point(chk.Right + 8, tt)
					.Visible = True
					.AutoSize = True
					' A default can be chosen only for a provider whose enabling checkbox is
					' checked.
					.Enabled = chk.Checked
					' add to tab
					pnlProviders.Controls.Add(chkDefault)
				End With

				' create info link
				Dim nextLeft As Integer = chkDefault.Right + 4
				Dim infoLink As New HyperLinkEdit
				With infoLink
					.Text = "info"
					.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
					.AutoSize = True
					' The Tag holds the provider's NewCustomerLink value, which
					' lnkInfo_LinkClicked opens when the link is clicked.
					.Tag = sNull(row("NewCustomerLink"), 0, True)
					.BackColor = Color.Transparent
					.Location = New Point(nextLeft, tt)
					' add to tab
					pnlProviders.Controls.Add(infoLink)
				End With
				AddHandler infoLink.Click, AddressOf lnkInfo_LinkClicked
				nextLeft += infoLink.Width + 8

				' lastRight keeps the widest header row seen so far, and it later sets the width
				' of pnlProviders.
				lastRight = Math.Max(lastRight, infoLink.Right + 8)

				' increment top
				tt += 24

				' reset top
				lastBottom = 0

				' create payment provider panel
				Dim pnl As New PanelControl
				With pnl
					.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
					' The panel starts with zero size and grows as each child is added; it is
					' indented 15 pixels from the header row.
					.Size = New Size(0, 0)
					.Location = New Point(tp + 15, tt)
					.Visible = True
					.Tag = provider
					.BackColor = Color.Transparent
				End With

				' create 10-digit account checkbox
				Dim chk10Digit As New TGCheckBox
				With chk10Digit
					.Name = "chk10Digit_" & provider.ProviderID
					.Text = "Use 10-digit account numbers"
					.Checked = provider.TenDigitAccountNumbers
					.Tag = provider
					.Location = New Point(4, lastBottom)
					.Visible = True
					.AutoSize = True
					' add to tab
					pnl.Controls.Add(chk10Digit)
				End With
				' Width is the larger right edge plus 31 and height is just below the checkbox;
				' for example, right edges of 180 and 250 give a width of 281.
				pnl.Size = New Size(Math.Max(chk10Digit.Right, chkDefault.Right) + 31, chk10Digit.Bottom + 1)
				pnl.Enabled = chk.Checked

				' populate provider's data
				For Each field As CaliberWebProviderFields In provider.Fields
					' create label for the field
					Dim lbl As New DJLabel
					Dim txt As New DJTextBox

					' increment last bottom
					lastBottom += 24

					' Each field row is 24 pixels below the previous one, so the first field sits
					' at 24 under the 10-digit checkbox at 0; the label is nudged down 3 pixels to
					' line up with the textbox text.
					With lbl
						.Text = field.Label & ":"
						.Location = New Point(2, lastBottom + 3)
						.Visible = True
						.AutoSize = True
						' add to tab
						pnl.Controls.Add(lbl)
					End With

					' create textbox for the field
					With txt
						' The Tag holds the field object itself, and the password-icon handlers
						' find this textbox by matching that same instance.
						.Name = "txt_" & provider.ProviderID & "_" & field.FieldID
						.Font = New Font("Courier New", 9)
						.Text = field.Value
						.Width = 200
						.Location = New Point(70, lastBottom)
						.Visible = True
						.Tag = field
					End With

					' is password
					If field.IsPassword Then
						' create show password info
						txt.PasswordChar = "*"
						' The icon's Tag is the same field object, so hovering over the icon can
						' locate and reveal this textbox.
						Dim pb As New PictureBox
						With pb
							.Size = New Size(16, 16)
							.SizeMode = PictureBoxSizeMode.AutoSize
							.Location = New Point(txt.Right + 8, lastBottom + 4)
							.Image = imageCollection_tlDocs.Images.Item(2)
							.Visible = True
							.Tag = field
							' add to panel
							pnl.Controls.Add(pb)
						End With
						AddHandler pb.MouseEnter, AddressOf pb_MouseEnter
						AddHandler pb.MouseLeave, AddressOf pb_MouseLeave
					End If

					' resize panel
					pnl.Size = New Size(Math.Max(txt.Right, chkDefault.Right) + 31, txt.Bottom + 1)

					' add to panel
					pnl.Controls.Add(txt)
					pnl.Enabled = chk.Checked
					' This size is replaced by the one set after the provider is finished.
					pnlProviders.Size = New Size(pnl.Right + 4, pnl.Bottom + 12)
				Next

				' add to panel
				pnlProviders.Controls.Add(pnl)

				' increment top
				tt += pnl.Height + 24

				' After each provider, pnlProviders is resized to the widest header row and the
				' current running top.
				pnlProviders.Size = New Size(lastRight, tt)
			Next
		Catch ex As Exception
			message = ex.ToString

			XtraMessageBox.Show(message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub lnkInfo_LinkClicked(sender As Object, e As EventArgs)
		Try
			' The Tag is the link text and is opened through the shell; any exception, such as an
			' empty or invalid link, is silently ignored.
			If sender.tag IsNot Nothing Then
				' launch link
				Process.Start(sender.tag.ToString)
			End If
		Catch ex As Exception

		End Try
	End Sub

	''' <summary>
	''' Looks one level deep into each PanelControl for the textbox whose Tag is the same field
	''' instance (reference comparison) and clears its PasswordChar to show the text.
	''' </summary>
	Private Sub pb_MouseEnter(sender As Object, e As EventArgs)
		' get the provider field data being modified
		Dim field As CaliberWebProviderFields = sender.tag
		Dim fieldTextBox As DJTextBox = Nothing

		' get the associated textbox
		For Each ctrl As Control In pnlProviders.Controls
			If TypeOf ctrl Is PanelControl Then
				For Each ctrl2 As Control In ctrl.Controls
					If TypeOf ctrl2 Is DJTextBox AndAlso ctrl2.Tag Is field Then
						fieldTextBox = ctrl2
						Exit For
					End If
				Next
			End If
		Next

		' show password
		If Not fieldTextBox Is Nothing Then
			fieldTextBox.PasswordChar = ""
		End If
	End Sub

	''' <summary>
	''' Mirror of pb_MouseEnter that puts the "*" mask back when the pointer leaves the icon.
	''' </summary>
	Private Sub pb_MouseLeave(sender As Object, e As EventArgs)
		' get the provider field data being modified
		Dim field As CaliberWebProviderFields = sender.tag
		Dim fieldTextBox As DJTextBox = Nothing

		' get the associated textbox
		For Each ctrl As Control In pnlProviders.Controls
			If TypeOf ctrl Is PanelControl Then
				For Each ctrl2 As Control In ctrl.Controls
					If TypeOf ctrl2 Is DJTextBox AndAlso ctrl2.Tag Is field Then
						fieldTextBox = ctrl2
						Exit For
					End If
				Next
			End If
		Next

		' hide password
		If Not fieldTextBox Is Nothing Then
			fieldTextBox.PasswordChar = "*"
		End If
	End Sub

	' handles the checkbox for selecting/unselecting the payment providers for the Global and Client views
	Private Sub paymentProviderCheckbox_CheckedChanged(sender As Object, e As EventArgs)
		' Answering No sets Checked back to True, which raises this handler again, and that nested
		' run re-enables the panel; answering Yes leaves the value unchanged, so the handler is
		' not raised again.
		Dim tgcb As TGCheckBox = sender

		' confirm before unchecking
		If Not tgcb.Checked Then
			If MsgBox("Unchecking this payment provider will remove it from all clients using this provider, are you sure you wish to permanently remove this data?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
				tgcb.Checked = True
			Else
				' mark the box as unchecked
				tgcb.Checked = False
			End If
		End If

		' get the tag
		Dim provider As CaliberWebPaymentProvider = sender.tag

		' find the panel 
		For Each ctrl As Control In pnlProviders.Controls
			' The provider's panel is matched by ProviderID, and its enabled state and the default
			' checkbox follow the enabling checkbox.
			If TypeOf ctrl Is PanelControl AndAlso CType(ctrl.Tag, CaliberWebPaymentProvider).ProviderID = provider.ProviderID Then
				' enable/disable
				ctrl.Enabled = CType(sender, TGCheckBox).Checked
				CType(GetpnlProviderControl("rDefault_" & provider.ProviderID), TGCheckBox).Enabled = ctrl.Enabled

				' Enabling stops here and keeps the existing values; only disabling clears them
				' below.
				If ctrl.Enabled Then
					Exit For
				End If

				' clear the textboxes
				For Each child As Control In ctrl.Controls
					' Clears the 10-digit checkbox and every field textbox on the form only;
					' nothing is written to the database here.
					If TypeOf child Is TGCheckBox Then
						CType(child, TGCheckBox).Checked = False
					ElseIf TypeOf child Is DJTextBox Then
						CType(child, DJTextBox).Text = ""
					End If
				Next

				CType(GetpnlProviderControl("rDefault_" & provider.ProviderID), TGCheckBox).Checked = False

				' we're done
				Return
			End If
		Next
	End Sub

	''' <summary>
	''' Searches the top-level controls by name and one level inside each PanelControl, and returns
	''' the first match or Nothing; a PanelControl's own name is not compared.
	''' </summary>
	Private Function GetpnlProviderControl(name As String) As Control
		For Each providerControl As Control In pnlProviders.Controls
			If TypeOf providerControl Is PanelControl Then
				For Each ctrl As Control In providerControl.Controls
					If ctrl.Name = name Then
						Return ctrl
					End If
				Next
			ElseIf providerControl.Name = name Then
				Return providerControl
			End If
		Next

		Return Nothing
	End Function

	' propagates the selected payment provider settings to other clients
	Private Sub btnPropagateProviderSettings_Click(sender As Object, e As EventArgs) Handles btnPropagateProviderSettings.Click
		Using form As New frmSelectClients(True)

		Dim providerList As New List(Of CaliberWebPaymentProvider)
		Dim sel As Integer = 0
		Dim message As String = ""

		' get the provider we want to propagate
		providerList = GetSelectedPaymentProviders()

		' Nothing means the user cancelled the multi-provider choice. An empty list continues only
		' after the user confirms that the clients will be set to no provider.
		If providerList Is Nothing OrElse (providerList.Count = 0 AndAlso
		   MsgBox("None of the Caliber Web Payment Providers are selected. If you continue, the Clients you select in the next step will have their Caliber Web Payment Provider options set to 'None'." & vbCrLf & vbCrLf &
		   "Do you wish to proceed?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Provider Selection") = MsgBoxResult.No) Then
			Return
		End If

		' show the select client form
		If form.ShowDialog = Windows.Forms.DialogResult.OK Then

			For Each clientID As Integer In form.SelectedClientIDs
				Dim sql As String

				' reset the caliber web provider for each client
				sql = "EXEC SetClientCaliberWebProvider 0, " & iNull(clientID, 1, True)
				Globals.DT.ExecuteSQL(sql, message, Nothing)
				' The first error message stops the whole run, and clients handled before it keep
				' their new settings.
				If message <> "" Then
					XtraMessageBox.Show(message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return
				End If

				For Each provider As CaliberWebPaymentProvider In providerList
					sel = provider.ProviderID
					sql = "EXEC SetClientCaliberWebProvider " & iNull(sel, 1, True) & ", " & iNull(clientID, 1, True)

					' execute
					Globals.DT.ExecuteSQL(sql, message, Nothing)
					If message <> "" Then
						XtraMessageBox.Show(message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
						Return
					End If
				Next
			Next

			MsgBox("Payment Provider settings propagated to the specified clients.", MsgBoxStyle.Information, "Propagation Successful")
		End If
		End Using
	End Sub

	''' <summary>
	''' Returns the checked providers directly when there are zero or one, the user's chosen subset
	''' when there are several, or Nothing if that choice is cancelled.
	''' </summary>
	Private Function GetSelectedPaymentProviders() As List(Of CaliberWebPaymentProvider)
		Dim payment_providers As New List(Of CaliberWebPaymentProvider)

		' grab the caliber web provider(s) selected
		For Each providerSelect As Control In pnlProviders.Controls
			' Only top-level checkboxes are scanned, and the 10-digit checkboxes sit inside the
			' panels, so the text test leaves just the enabling checkboxes.
			If TypeOf providerSelect Is TGCheckBox AndAlso
			   providerSelect.Tag IsNot Nothing AndAlso
			   (TypeOf providerSelect.Tag Is CaliberWebPaymentProvider And
			   CType(providerSelect, TGCheckBox).Checked And
			   CType(providerSelect, TGCheckBox).Text.ToLower <> "default provider") Then

				payment_providers.Add(CType(providerSelect.Tag, CaliberWebPaymentProvider))
			End If
		Next

		' With none or exactly one provider checked, the list is returned without asking. With several, the user
		' picks from a list.
		If payment_providers.Count <= 1 Then
			Return payment_providers
		ElseIf payment_providers.Count > 1 Then
			Dim list As New List(Of ListItem)

			For Each provider As CaliberWebPaymentProvider In payment_providers
				list.Add(New ListItem(provider.ProviderName, provider.ProviderID))
			Next

			' show the selection list
			Using listSelectForm As New frmSelectFromCheckedList(list, True)
			listSelectForm.Label1.Text = "Which Payment Provider(s) should be propagated?"
			If listSelectForm.ShowDialog = DialogResult.OK Then
				Dim selected_providers As New List(Of CaliberWebPaymentProvider)

				If Not listSelectForm.SelectedItems Is Nothing Then
					For Each item As ListItem In listSelectForm.SelectedItems
						For Each provider As CaliberWebPaymentProvider In payment_providers
							' Selected items come back as ListItems and are mapped to provider
							' objects by comparing their Value with ProviderID.
							If provider.ProviderID = item.Value Then
								selected_providers.Add(provider)
							End If
						Next
					Next
				End If

				Return selected_providers
			End If
			End Using
		End If

		Return Nothing
	End Function

	Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
		If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
			saveClient()
		Else
			saveMaster()
		End If
	End Sub
End Class
