Imports Caliber.Common_Objects
Imports CommonClasses
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.Enums

Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region " Private class level variables "
#End Region


#Region " Class Enums "
    Public Enum ContactEditMode
        All = 0       'Allow read/write access to all properties
        [ReadOnly] = 1  'Make all fields read only
        [Partial] = 2
    End Enum
#End Region


#Region " Class Events "
    Public Delegate Sub SomethingChangedEventHandler()
#End Region


#Region " Mailing Matrix "
    Private Sub gvMailMatrix_CellValueChanging(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvMailMatrix.CellValueChanging
        ' Handles only user edits to data rows: changes while loading or read-only are ignored,
        ' and negative row handles, which carry no setting, are skipped.
        If Not _ReadOnly AndAlso (Not _Loading And e.RowHandle >= 0) Then
            Dim mms As MailingMatrixSetting = CType(gvMailMatrix.GetRow(e.RowHandle), MailingMatrixSetting)
            SetMailMatrixCell(mms, e.Column.FieldName, e.Value)
        End If
    End Sub

    ''' <summary>
    ''' Any edit marks the setting Updated and ties it to this contact as the contact user type, so
    ''' the row is saved against this contact.
    ''' </summary>
    Private Sub SetMailMatrixCell(ByVal mms As MailingMatrixSetting, ByVal fieldName As String, ByVal value As Object)
        mms.State = ObjectStates.Updated
        ' Other field names change no flag but still mark the row Updated and raise
        ' SomethingChanged.
        If fieldName = "Mail" Then
            mms.Mail = CType(value, Boolean)
        ElseIf fieldName = "Email" Then
            mms.Email = CType(value, Boolean)
        End If
        mms.UserType = MailingMatrixItem.UserTypes.Contact
        mms.RefID = _Contact.ContactID
        RaiseEvent SomethingChanged()
    End Sub

    Private Sub gvMailMatrix_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvMailMatrix.RowCellStyle
        Dim mms As MailingMatrixSetting = CType(gvMailMatrix.GetRow(e.RowHandle), MailingMatrixSetting)
        ' Only shades the disabled Mail or Email cells light gray; it does not block editing them.
        If (Not mms.EnableMail And e.Column.FieldName = "Mail") Or (Not mms.EnableEmail And e.Column.FieldName = "Email") Then
            e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
            e.Appearance.Options.UseBackColor = True
            e.Appearance.BackColor2 = Color.LightGray
        End If
    End Sub

    Private Sub uAltAddresses_SwitchAddresses(ByRef altAddress As CommonClasses.AlternateAddress) Handles uAltAddresses.SwitchAddresses
        'First, we create a temp altaddress to save there the current unit address . Then, we assign the alternate address clicked to the control fields.
        'Next, we remove the clicked alternate address and we add the new recently created one . As a final step, we refresh the control so the temp information remains on the screen
        'ONLY when we save, its gonna be saved

        'Creating a temp AlternateAddress to save in there the current values of the control
        Dim newAddress As New AlternateAddress
        ' The displayed address is captured before the fields are overwritten below; reversing
        ' these two blocks would lose it.
        newAddress.Address1 = txtAddress1.Text
        newAddress.Address2 = txtAddress2.Text
        newAddress.City = txtCity.Text
        newAddress.State = txtState.Text
        newAddress.Zip = txtZip.Text
        newAddress.Country = txtCountry.Text
        newAddress.UnitNumber = txtUnitNumber.Text

        'Assigning the alt address values to the control
        txtUnitNumber.Text = altAddress.UnitNumber
        txtAddress1.Text = altAddress.Address1
        txtAddress2.Text = altAddress.Address2
        txtCity.Text = altAddress.City
        txtState.Text = altAddress.State
        txtZip.Text = altAddress.Zip
        txtCountry.Text = altAddress.Country
        ' The displaced address takes over the clicked entry's AddressID, so the swap keeps the
        ' same number of alternate addresses and IDs.
        newAddress.AddressID = altAddress.AddressID

        ' The check box is recomputed because the newly displayed address may or may not be the
        ' unit's own. All seven fields must match.
        If CurrentUnit.UnitNumber = altAddress.UnitNumber _
               And CurrentUnit.Address1 = altAddress.Address1 _
               And CurrentUnit.Address2 = altAddress.Address2 _
               And CurrentUnit.City = altAddress.City _
               And CurrentUnit.State = altAddress.State _
               And CurrentUnit.Zip = altAddress.Zip _
               And _CurUnit.Country = altAddress.Country Then
            chkSameAsUnit.Checked = True
        Else : chkSameAsUnit.Checked = False
        End If

        'Removing the alt address from the collection and adding the temp alt address in the alt address collection
        _Contact.AlternateAddresses.Remove(altAddress)

        'Remove the alt address from the collection and add the temp alt address in the alt address collection
        _Contact.AlternateAddresses.Add(newAddress)

        'After removing and adding, we refresh the control so the selected addresses appear on the screen
        uAltAddresses.LoadControl(_Contact, _CurUnit, False)
    End Sub

#End Region

    Private Sub dtpRentalEnd_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtpRentalEnd.ButtonClick

    End Sub

    ''' <summary>
    ''' Edits in child controls are forwarded only after loading has finished.
    ''' </summary>
    Private Sub UCSomethingChanged() Handles uEmail.SomethingChanged, uPhones.SomethingChanged, uPets.SomethingChanged, uFamily.SomethingChanged
        TriggerSomethingChanged()
    End Sub

    Private Sub TriggerSomethingChanged()
        If Not _Loading Then
            RaiseEvent SomethingChanged()
        End If
    End Sub

    Private Sub DOOChecksChanged(sender As Object, e As EventArgs) Handles chkDOOMailingAddress.CheckedChanged, chkDOOUnitAddress.CheckedChanged, chkDOOPhone.CheckedChanged, chkDOOEmail.CheckedChanged, chkDOOOptOutName.CheckedChanged
        TriggerSomethingChanged()
    End Sub

    Private Sub pbHelpAlternateAddresses_Click(sender As System.Object, e As System.EventArgs) Handles pbHelpAlternateAddresses.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub


    ''' <summary>
    ''' Click, not CheckedChanged, so setting Checked in code does not overwrite every row. By the
    ''' time Click fires, Checked already holds the new state.
    ''' </summary>
    Private Sub chkCheckAllMail_Click(sender As Object, e As EventArgs) Handles chkCheckAllMail.Click
        SetAllMailMatrixCells("Mail", chkCheckAllMail.Checked)
    End Sub


    Private Sub chkCheckAllEmail_Click(sender As Object, e As EventArgs) Handles chkCheckAllEmail.Click
        SetAllMailMatrixCells("Email", chkCheckAllEmail.Checked)
    End Sub
    Private Sub SetAllMailMatrixCells(ByVal fieldName As String, ByVal value As Object)
        If Not _ReadOnly Then
            ' Rows where this column is disabled keep their value. For example, with three rows
            ' and Email disabled on one, "check all Email" changes two rows.
            For i As Integer = 0 To gvMailMatrix.RowCount - 1
                Dim mms As MailingMatrixSetting = CType(gvMailMatrix.GetRow(i), MailingMatrixSetting)
                If (fieldName = "Mail" AndAlso mms.EnableMail) Or (fieldName = "Email" AndAlso mms.EnableEmail) Then
                    ' SetRowCellValue does not raise CellValueChanging, so the setting is marked
                    ' updated by the explicit call that follows.
                    gvMailMatrix.SetRowCellValue(i, fieldName, value)
                    Me.SetMailMatrixCell(mms, fieldName, value)
                End If
            Next
        End If
    End Sub

    Private Sub cmbPreferredLanguage_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbPreferredLanguage.SelectedIndexChanged
        If Not _Loading Then
            TriggerSomethingChanged()
        End If
    End Sub
End Class
