' Lets a user edit the current client's details, including addresses, custom fields, notification
' and violation options, late payment options, email options and logo flags, and writes them back
' to the database. Loading fills the controls, and LoadCustomFields keeps the built CFData objects
' in mARCFDataObjects for SaveCustomFields to use later. rdoAddressTypes drives the billing
' address: index 0 mirrors the official address, index 1 copies the management company's, and
' index 2 lets the user type it. btnSave_Click validates, copies the control values into
' Globals.gCore.CurrentClientFull and saves it. Only after that save succeeds does it run the
' follow-up saves and the optional unit address update.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ControlsLib
Imports ControlsLib.CLBExt
Imports APVBCheckPrinting
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports SharedObjects
Imports APApplicationLayer
Imports <xmlns:asm="urn:schemas-microsoft-com:asm.v1">

Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Resets the official and billing address boxes to empty and selects address type 0, which
    ''' means the billing address matches the official one. It also checks chkExtend, so a later
    ''' save will ask before overwriting unit and contact addresses.
    ''' </summary>
    Private Sub ClearForm()
        txtOfficialAddress1.Text = ""
        txtOfficialAddress2.Text = ""
        txtOfficialCity.Text = ""
        txtOfficialState.Text = ""
        txtOfficialZip.Text = ""
        txtOfficialCountry.Text = ""
        txtBillingAddress1.Text = ""
        txtBillingAddress2.Text = ""
        txtBillingCity.Text = ""
        txtBillingState.Text = ""
        txtBillingZip.Text = ""
        txtBillingCountry.Text = ""
        rdoAddressTypes.SelectedIndex = 0
        txtOfficialPhone.Text = ""
        txtOfficialFax.Text = ""
        chkExtend.Checked = True
    End Sub

    ''' <summary>
    ''' Runs the custom field procedure for the current client and wraps each returned row in a
    ''' CFData. It then stacks each CFData's control down pnlCFData. If the query fails, an error is
    ''' shown and both the list and the panel keep their previous contents. Any exception is shown
    ''' as a message box.
    ''' </summary>
    Private Sub LoadCustomFields()
        Try
            Dim sb As String = ""
            sb = "EXEC [LoadClientCustomFieldData] " & xNullFunctions.iNull(Globals.gCore.CurrentClientFull.ClientID)

            Dim DS As New DataSet
            Dim err As String = ""
            If Not Globals.DT.SelectFill(sb, "CCFD", DS, err) Then
                MsgBox(err, MsgBoxStyle.Exclamation, "Load Custom Fields")
                Exit Sub
            End If

            ' A new list is built on every load, so SaveCustomFields only ever sees the objects
            ' from the most recent load.
            mARCFDataObjects = New ArrayList
            For Each r As DataRow In DS.Tables("CCFD").Rows
                Dim obj As New CFData(r, Globals.gCore.CurrentClientFull.ClientID)
                mARCFDataObjects.Add(obj)
            Next

            ' The panel is cleared first so that reloading does not leave the old controls stacked
            ' under the new ones.
            pnlCFData.Controls.Clear()
            ' ypos is the running top edge. Each field moves it down by its own height plus
            ' padding, and its final value becomes the panel height.
            Dim ypos As Integer = 6
            Dim padding As Integer = 1
            Dim xpos As Integer = 8
            Dim leftmargin As Integer = 8

            For i As Integer = 0 To mARCFDataObjects.Count - 1
                Dim obj As CFData = CType(mARCFDataObjects(i), CFData)
                pnlCFData.Controls.Add(obj.CTL)
                Select Case obj.DataType
                    ' A Yes/No field shows its name as the checkbox caption, so it needs no
                    ' separate label. It advances ypos by its height plus 2, then by the padding.
                    Case AlmeVo.Enums.CustomFieldTypes.YesNo
                        CType(obj.CTL, TGCheckBox).Text = obj.FieldName
                        CType(obj.CTL, TGCheckBox).ForeColor = Me.pnlCFData.ForeColor
                        CType(obj.CTL, TGCheckBox).AutoSize = True
                        obj.CTL.Location = New Point(leftmargin, ypos)
                        ypos += obj.CTL.Height + 2
                    ' Every other type gets a label with the field name, and the control goes
                    ' directly beneath it. For example, a label at y=6 with height 13 ends at 19,
                    ' so the control starts at 20. A 20-pixel control then leaves ypos at 40, and
                    ' the padding makes it 41 for the next field.
                    Case Else
                        Dim l As New DJLabel
                        l.Text = obj.FieldName & ":"
                        l.AutoSize = True
                        l.ForeColor = Me.Label11.ForeColor
                        l.BackColor = Color.Transparent
                        l.Location = New Point(xpos, ypos)
                        ypos = l.Bottom + 1
                        pnlCFData.Controls.Add(l)

                        obj.CTL.Location = New Point(leftmargin, l.Bottom + 1)
                        Select Case obj.DataType
                            Case CustomFieldTypes.SmallText
                                ' SmallText fields get a fixed width of 140. Types not listed in
                                ' this Select keep the width their control already has.
                                obj.CTL.Width = 140
                            Case CustomFieldTypes.LargeText
                                ' Half the inner width, less one margin. A 400-pixel panel gives
                                ' (400-16)/2-8 = 184. The Double result is rounded when assigned
                                ' to the Integer Width.
                                obj.CTL.Width = ((pnlCFData.Width - (leftmargin * 2)) / 2) - leftmargin
                            Case CustomFieldTypes.Amount
                                obj.CTL.Width = ((pnlCFData.Width - (leftmargin * 2)) / 2) - leftmargin
                            Case CustomFieldTypes.Notation
                                ' Notation fields span the full inner width. The right anchor
                                ' makes them stretch when the panel is widened.
                                obj.CTL.Width = pnlCFData.Width - (leftmargin * 2) - 0
                                obj.CTL.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                        End Select

                        ypos += obj.CTL.Height
                End Select
                ypos += padding
            Next

            ' The panel is sized to the content height so that every placed control is visible.
            pnlCFData.Height = ypos
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Load Custom Fields")
        End Try
    End Sub

    ''' <summary>
    ''' Saves only the CFData objects flagged as Changed. It stops at the first failed save and
    ''' shows the error. Objects saved before the failure stay saved, and later ones are not tried.
    ''' The caller gets no result back, so a failure here does not stop the form from saving.
    ''' </summary>
    Private Sub SaveCustomFields()
        Dim sErr As String = ""
        For Each obj As CFData In mARCFDataObjects
            If obj.Changed Then
                If Not obj.Save(sErr) Then
                    MsgBox("Failed to save custom fields." & vbCrLf & sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Refills cboNPCompliance with one NotificationProcess per row of general-type processes.
    ''' btnSave_Click later reads ProcessID from the selected item. If the query fails, the combo
    ''' stays empty.
    ''' </summary>
    Private Sub LoadNPCombos()
        'Need to load notification processes.
        Dim err As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        cboNPCompliance.Items.Clear()

        sSQL = "EXEC LoadNotificationProcesses " & iNull(NotificationProcess.NotificationProcessTypes.GeneralProcess)
        If Not Globals.DT.SelectFill(sSQL, "LNP", ds, err) Then
            MsgBox(err, MsgBoxStyle.Exclamation, "Load Notification Processes")
            Exit Sub
        End If

        For Each dr As System.Data.DataRow In ds.Tables("LNP").Rows
            Dim lc As New NotificationProcess(dr)
            cboNPCompliance.Items.Add(lc)
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when the setting can be read and its value is neither empty nor exactly
    ''' "false". For example, "1" gives True. A failed read, an empty value, "false" or any
    ''' exception gives False.
    ''' </summary>
    Private Function CheckHeaderLogoSettings() As Boolean
        Try
            Dim err, returnValue As String
            err = ""
            returnValue = ""
            If Globals.DT.GetSettingValue("ShowClientInfoHeaderLogoTab", returnValue, err) = False Then Return False

            If returnValue <> "" And returnValue <> "false" Then Return True
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Billing fields are editable only for the third choice, "different". The first two choices
    ''' overwrite all eight billing fields, phone and fax included, and lock them. The third choice
    ''' leaves whatever text the fields held from the previous choice.
    ''' </summary>
    Private Sub rOfficialAddress_CheckedChanged(sender As Object, e As EventArgs)
        txtBillingAddress1.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingAddress2.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingCity.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingState.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingZip.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingCountry.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingPhone.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)
        txtBillingFax.ReadOnly = Not (rdoAddressTypes.SelectedIndex = 2)

        If rdoAddressTypes.SelectedIndex = 0 Then
            'same As official address.
            txtBillingAddress1.Text = txtOfficialAddress1.Text
            txtBillingAddress2.Text = txtOfficialAddress2.Text
            txtBillingCity.Text = txtOfficialCity.Text
            txtBillingState.Text = txtOfficialState.Text
            txtBillingZip.Text = txtOfficialZip.Text
            txtBillingCountry.Text = txtOfficialCountry.Text
            txtBillingPhone.Text = txtOfficialPhone.Text
            txtBillingFax.Text = txtOfficialFax.Text
        ElseIf rdoAddressTypes.SelectedIndex = 1 Then
            'same as management company billing address.
            txtBillingAddress1.Text = Globals.gMgmtCO.Address.Address1
            txtBillingAddress2.Text = Globals.gMgmtCO.Address.Address2
            txtBillingCity.Text = Globals.gMgmtCO.Address.City
            txtBillingState.Text = Globals.gMgmtCO.Address.State
            txtBillingZip.Text = Globals.gMgmtCO.Address.Zip
            txtBillingCountry.Text = Globals.gMgmtCO.Address.Country
            txtBillingPhone.Text = Globals.gMgmtCO.Phone
            txtBillingFax.Text = Globals.gMgmtCO.Fax
        Else
            'different.
        End If
    End Sub

    ''' <summary>
    ''' While the billing address follows the official one, each official edit is copied to its
    ''' billing twin. The match is made on the sender control's Name, so renaming a control stops
    ''' its field being mirrored. Sender is late-bound here. Under the other address choices nothing
    ''' is copied.
    ''' </summary>
    Private Sub AddressChanged(sender As Object, e As EventArgs) Handles txtOfficialAddress1.TextChanged, txtOfficialAddress2.TextChanged, txtOfficialCity.TextChanged,
                                                                            txtOfficialState.TextChanged, txtOfficialZip.TextChanged, txtOfficialCountry.TextChanged, txtOfficialPhone.TextChanged, txtOfficialFax.TextChanged
        If rdoAddressTypes.SelectedIndex = 0 Then
            'copy changes to billing if it is the same.
            Select Case sender.name.ToString
                Case "txtOfficialAddress1" : txtBillingAddress1.Text = txtOfficialAddress1.Text
                Case "txtOfficialAddress2" : txtBillingAddress2.Text = txtOfficialAddress2.Text
                Case "txtOfficialCity" : txtBillingCity.Text = txtOfficialCity.Text
                Case "txtOfficialState" : txtBillingState.Text = txtOfficialState.Text
                Case "txtOfficialZip" : txtBillingZip.Text = txtOfficialZip.Text
                Case "txtOfficialCountry" : txtBillingCountry.Text = txtOfficialCountry.Text
                Case "txtOfficialPhone" : txtBillingPhone.Text = txtOfficialPhone.Text
                Case "txtOfficialFax" : txtBillingFax.Text = txtOfficialFax.Text
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole save. If validation fails, DialogResult is set to None so the dialog stays
    ''' open, and a message is shown only when validation gave one.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim bExtendCityState As Boolean = False
        Dim err As String = ""
        Dim sSql As String = ""
        If Not ValidateForm(err) Then
            If err <> "" Then
                MsgBox(err, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
            Me.DialogResult = DialogResult.None
        Else
            Dim cli As Common_Objects.Client = Globals.gCore.CurrentClientFull
            ' The confirmation only clears this local flag, which controls the one-time unit
            ' address update after the save. It does not change the checkbox.
            bExtendCityState = chkExtend.Checked
            If bExtendCityState Then
                If MsgBox("You have selected an option that will overwrite all unit addresses and contact addresses for this client with the official City/State/Zip settings for this client.  Are you sure you wish to overwrite this data?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    bExtendCityState = False
                End If
            End If

            cli.LegalName = txtLegalName.Text
            cli.OfficialAddress1 = txtOfficialAddress1.Text
            cli.OfficialAddress2 = txtOfficialAddress2.Text
            cli.OfficialCity = txtOfficialCity.Text
            cli.OfficialState = txtOfficialState.Text
            cli.OfficialZip = txtOfficialZip.Text
            cli.OfficialCounty = txtCounty.Text
            cli.OfficialCountry = txtOfficialCountry.Text
            cli.OfficialPhone = txtOfficialPhone.Text
            cli.OfficialFax = txtOfficialFax.Text
            cli.Website = txtWebsite.Text

            cli.BillingAddress1 = txtBillingAddress1.Text
            cli.BillingAddress2 = txtBillingAddress2.Text
            cli.BillingCity = txtBillingCity.Text
            cli.BillingState = txtBillingState.Text
            cli.BillingZip = txtBillingZip.Text
            cli.BillingCountry = txtBillingCountry.Text
            cli.BillingPhone = txtBillingPhone.Text
            cli.BillingFax = txtBillingFax.Text


            ' Maps the radio index to SameAs: 2 is Different, 0 is Official, and any other index
            ' is Management.
            If rdoAddressTypes.SelectedIndex = 2 Then
                cli.SameAs = Common_Objects.Client.SameAsTypes.Different
            ElseIf rdoAddressTypes.SelectedIndex = 0 Then
                cli.SameAs = Common_Objects.Client.SameAsTypes.Official
            Else
                cli.SameAs = Common_Objects.Client.SameAsTypes.Management
            End If

            cli.ExtendAddressToUnits = chkExtend.Checked
            ' The compliance process is skipped when gCaliberExpress is set. With no selection,
            ' the ID is stored as 0.
            If Not Globals.gCaliberExpress Then
                If cboNPCompliance.SelectedIndex < 0 Then
                    cli.NPComplianceID = 0
                Else
                    cli.NPComplianceID = (TryCast(cboNPCompliance.SelectedItem, NotificationProcess)).ProcessID
                End If
            End If

            cli.ReopenViolation = chkReopenViolation.Checked
            ' Days are stored only while reopening is enabled; otherwise they are 0. The next line
            ' clamps a missing selection (-1) to index 0.
            cli.ReopenViolationDays = IIf(cli.ReopenViolation, nudReopenViolation.Value, 0)
            cli.ReopenViolationFrom = Math.Max(0, cboReopenViolation.SelectedIndex) 'so beginning of code is at 0

            'Added checkbox for GPS integration
            cli.EnableGPS = chkEnableGPS.Checked

            cli.TrackInspectorRoutes = chkTrackInspectorRoutes.Checked

            'Capture appeals settings
            cli.AppealDays = Convert.ToInt32(nudAppealDays.Value)
            cli.TrackUnitMaintenance = chkTrackUnitMaintenance.Checked
            cli.AllowAdHoc = chkAllowAdHoc.Checked

            cli.WOPastDueDays = Convert.ToInt32(nudWOPastDue.Value)

            If Not Globals.gCaliberExpress Then
                ' Unchecking the resident option resets the label to "Resident" rather than
                ' keeping the combo text.
                If chkRenter.Checked Then
                    cli.SendToResident = True
                    cli.ResidentLabel = cboRenter.Text
                Else
                    cli.SendToResident = False
                    cli.ResidentLabel = "Resident"
                End If
            End If

            If Not Globals.gCaliberExpress Then
                'its important for this to be saved in all cases. not just when checked, so it can be unchecked too. 
                cli.VRPaymentIsLate = chkLatePayment.Checked
                ' The values of the checked items are joined with "|" and no trailing separator.
                ' For example, checked values 5 and 9 give "5|9", and nothing checked gives an
                ' empty string.
                If cli.VRPaymentIsLate Then
                    cli.VRPaymentDaysLate = Convert.ToInt32(nudLateDays.Value)
                    cli.VRMinimum = txtMinimumOwed.Text
                    Dim accountIds As String = ""
                    For i As Integer = 0 To clstTransactionAccounts.Items.Count - 1
                        Dim li As Common_Objects.ListItem = CType(clstTransactionAccounts.Items(i), Common_Objects.ListItem)
                        If clstTransactionAccounts.GetItemChecked(i) Then
                            If accountIds = "" Then
                                accountIds = li.Value
                            Else
                                accountIds &= "|" & li.Value
                            End If
                        End If
                    Next
                    cli.VRTransAccounts = accountIds
                    Dim codeIDs As String = ""
                    For i As Integer = 0 To clstPostingCodes.Items.Count - 1
                        Dim li As Common_Objects.ListItem = CType(clstPostingCodes.Items(i), Common_Objects.ListItem)
                        If clstPostingCodes.GetItemChecked(i) Then
                            If codeIDs = "" Then
                                codeIDs = li.Value
                            Else
                                codeIDs &= "|" & li.Value
                            End If
                        End If

                    Next
                    cli.VRPostingCodes = codeIDs
                Else
                    'set to default values. there is no need to save to db?
                    cli.VRPaymentDaysLate = 0
                    cli.VRMinimum = 0
                    cli.VRTransAccounts = ""
                    cli.VRPostingCodes = ""
                End If
            End If

            cli.VRComplianceOpen = chkVRCompliance.Checked
            ' Only the setting matching the chosen option is kept. Stage stores the selected stage
            ' ID (0 if none) and zeroes the days. Days stores the day count and zeroes the stage.
            ' Off zeroes both.
            If cli.VRComplianceOpen Then
                If rStage.Checked Then
                    cli.VRComplianceOption = Common_Objects.Client.VRComplianceOptions.Stage
                    If cboStages.SelectedItem IsNot Nothing Then
                        cli.VRStageID = iNull(DirectCast(cboStages.SelectedItem, ListItem).Value)
                    Else
                        cli.VRStageID = 0
                    End If
                    cli.VRComplianceOpenDays = 0
                Else
                    cli.VRComplianceOption = Common_Objects.Client.VRComplianceOptions.Days
                    cli.VRComplianceOpenDays = Convert.ToInt32(nudComplianceDays.Value)
                    cli.VRStageID = 0
                End If
            Else
                cli.VRComplianceOption = Common_Objects.Client.VRComplianceOptions.Off
                cli.VRComplianceOpenDays = 0
                cli.VRStageID = 0
            End If

            ' This overwrites the value assigned from chkExtend above, so the client is always
            ' saved with ExtendAddressToUnits 0. The address spread itself is carried out later
            ' through bExtendCityState.
            chkExtend.Checked = False
            cli.ExtendAddressToUnits = 0

            cli.OverrideDefaultWOTemplate = chkOverrideDefaultWOTemplate.Checked
            Dim WORecord As ComboObj = TryCast(cboOverrideTemplates.SelectedItem, ComboObj)
            ' A template ID is stored only when the combo is visible and holds a ComboObj;
            ' otherwise it is 0.
            If cboOverrideTemplates.Visible AndAlso WORecord IsNot Nothing Then
                'we realized that TagStr1 is not used at all for this field and then we can just use TagVal.
                cli.OverrideTemplateID = WORecord.ID
            Else
                cli.OverrideTemplateID = 0
            End If

            cli.SendLetterOnViolationClose = chkSendLetterOnViolationClose.Checked
            Dim ViolationCloseTemplate As ComboObj = TryCast(cboViolationOnCloseTemplate.SelectedItem, ComboObj)
            ' The close-letter template is taken only while its checkbox is ticked; otherwise the
            ' ID is 0.
            If chkSendLetterOnViolationClose.Checked AndAlso ViolationCloseTemplate IsNot Nothing Then
                cli.OnViolationCloseTemplateId = ViolationCloseTemplate.ID
            Else
                cli.OnViolationCloseTemplateId = 0
            End If

            ' If the client save fails, the error is shown, the dialog stays open and nothing
            ' after this point runs. On success with a changed logo, the LogoChanged row is
            ' deleted and then reinserted with '1', so only one row is left. If the delete fails,
            ' the insert is skipped.
            If cli.Save(err) Then
                'this is a sign to the ext sync agent to update the brand logo.
                If bLogoChanged Then
                    sSql = "DELETE FROM Settings WHERE SettingName = 'LogoChanged'"
                    If Not Globals.DT.ExecuteSQL(sSql, err) Then
                        MsgBox(err, MsgBoxStyle.Exclamation, "Save Logo Setting")
                    Else
                        sSql = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('LogoChanged', '1')"
                        If Not Globals.DT.ExecuteSQL(sSql, err) Then
                            MsgBox(err, MsgBoxStyle.Exclamation, "Save Logo Setting")
                        End If
                    End If
                End If
            Else
                MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Me.DialogResult = DialogResult.None
                Exit Sub
            End If

            ' These steps run only after cli.Save succeeded.
            savePortalSettings()
            SaveCustomFields()

            If bExtendCityState Then
                ' Passes the client ID, the saved official city, state, zip and country, and the
                ' current user's RefID to the stored procedure. After a successful run,
                ' ClearChildUnitsRecursive is called on the current client.
                sSql = "EXEC UpdateCityStateZipForAllUnits " & iNull(cli.ClientID) & ", " _
                        & sNull(cli.OfficialCity) & ", " _
                        & sNull(cli.OfficialState) & ", " _
                        & sNull(cli.OfficialZip) & ", " _
                        & sNull(cli.OfficialCountry) & ", " _
                        & iNull(SharedObjects.Globals.gUsr.RefID)
                If Not Globals.DT.ExecuteSQL(sSql, err) Then
                    MsgBox(err, MsgBoxStyle.Exclamation, "Update Unit Addresses")
                Else
                    Globals.gCore.CurrentClient.ClearChildUnitsRecursive()
                End If
            End If

            ' Without SendEmail, both recipient flags are cleared and the address is emptied. With
            ' it, the address is kept only when EmailOther is checked.
            With clientSettings
                .SendEmail = chkSendEmail.Checked
                If .SendEmail Then
                    .EmailManager = chkEmailManager.Checked
                    .EmailOther = chkEmailOther.Checked
                    If .EmailOther Then
                        .Email = txtEmail.Text
                    Else
                        .Email = ""
                    End If
                Else
                    .EmailManager = False
                    .EmailOther = False
                    .Email = ""
                End If
                .SaveSettings()
            End With

            ' DialogResult is set to OK only when the header logo save succeeds. By this point the
            ' client record and the other settings have already been written either way.
            If Not SaveHeaderLogo(err) Then
                MsgBox(err, MsgBoxStyle.Exclamation, "Save Header Logo")
            Else
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

End Class
