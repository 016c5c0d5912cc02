' Keeps two saved directory listing option objects, dloClientContact and dloContact, in step with
' their checkboxes, order-by combos and column-order lists, and saves after each change. Each
' settings handler copies the control states into its object. It then calls
' BuildColumnOrderString, which updates the order list box and joins it, and BuildOrderByString,
' which encodes up to three sort levels. Next it removes the changed control's Tag value from the
' order-by combos and calls Save. The up and down buttons move an item in an order list and then
' rerun the matching handler, so the new column order is saved.
Imports Caliber.Base
Imports DevExpress.XtraEditors
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports ControlsLib
Imports DevExpress.Utils

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Directory Listing"

    Private Sub DirectoryListing_ClientContact_SettingChanged(sender As Object, e As EventArgs) _
                Handles chkDLCC.CheckedChanged, chkDLCCAddress.CheckedChanged, chkDLCCAddress1.CheckedChanged, chkDLCCAddress2.CheckedChanged, chkDLCCUnitNumber.CheckedChanged, chkDLCCLotNumber.CheckedChanged, chkDLCCCity.CheckedChanged, chkDLCCOneLine.CheckedChanged, chkDLCCCountry.CheckedChanged, chkDLCCZipCode.CheckedChanged, chkDLCCState.CheckedChanged, chkDLCCTitle.CheckedChanged, chkDLCCStart.CheckedChanged, chkDLCCEnd.CheckedChanged, chkDLCCDateRange.CheckedChanged, chkDLCCPhone.CheckedChanged, chkDLCCEmail.CheckedChanged, chkDLCCPhoto.CheckedChanged, chkDLCCName.CheckedChanged, chkDLCCDesc1.CheckedChanged, chkDLCCDesc2.CheckedChanged, chkDLCCDesc3.CheckedChanged, chkDLCCOwnersCanView.CheckedChanged, cboCCOrderBy1.SelectedIndexChanged, cboCCOrderBy2.SelectedIndexChanged, cboCCOrderBy3.SelectedIndexChanged
        ' While bIsLoading is set, controls that are being filled raise these events without
        ' saving half-built options.
        If bIsLoading Then Return

        Dim sError As String = ""
        With dloClientContact
            .Show = chkDLCC.Checked
            .Name = chkDLCCName.Checked
            .UnitAddress = chkDLCCAddress.Checked
            .UnitAddress1 = chkDLCCAddress1.Checked
            .UnitAddress2 = chkDLCCAddress2.Checked
            .UnitUnitNumber = chkDLCCUnitNumber.Checked
            ' Lot number is always stored as False for client contacts, whatever chkDLCCLotNumber
            ' shows.
            .UnitLotNumber = False
            .UnitCity = chkDLCCCity.Checked
            .UnitState = chkDLCCState.Checked
            .UnitZipCode = chkDLCCZipCode.Checked
            .UnitCountry = chkDLCCCountry.Checked
            .UnitAddressOneLine = chkDLCCOneLine.Checked
            .Title = chkDLCCTitle.Checked
            .StartDate = chkDLCCStart.Checked
            .EndDate = chkDLCCEnd.Checked
            .DateRange = chkDLCCDateRange.Checked
            .Phone = chkDLCCPhone.Checked
            .Email = chkDLCCEmail.Checked
            .Photo = chkDLCCPhoto.Checked
            ' BuildColumnOrderString also updates lstDLCCOrder as a side effect, so the list shown
            ' on screen and the stored string always agree.
            .ColumnOrder = BuildColumnOrderString(pnlDLCC, lstDLCCOrder)
            .OrderBy = BuildOrderByString(pnlDLCC)
            .OwnersCanView = chkDLCCOwnersCanView.Checked

            ' Date range is offered only when both start and end are on. Clearing a checked
            ' chkDLCCDateRange raises its CheckedChanged and re-enters this handler, which stores
            ' DateRange as False and saves before this call goes on.
            chkDLCCDateRange.Visible = .StartDate And .EndDate
            If Not (.StartDate And .EndDate) Then chkDLCCDateRange.Checked = False
            pnlDLCC.Refresh()

            Dim sValue As String = ""
            ' The changed control's Tag names a column, and that value is taken out of the visible
            ' order-by combos whether the box was checked or cleared. The combos run from 3 down
            ' to 1 because resetting combo 1 to index 0 runs cboCCOrderBy1_SelectedIndexChanged,
            ' which hides combos 2 and 3. Handling 1 first would skip them. Any combo that had the
            ' value selected falls back to index 0 before the item is removed.
            If sender.Tag IsNot Nothing Then
                sValue = sender.Tag.ToString
                If sValue <> "" Then
                    If cboCCOrderBy3.Visible Then
                        If cboCCOrderBy3.SelectedItem = sValue Then cboCCOrderBy3.SelectedIndex = 0
                        cboCCOrderBy3.Items.Remove(sValue)
                    End If
                    If cboCCOrderBy2.Visible Then
                        If cboCCOrderBy2.SelectedItem = sValue Then cboCCOrderBy2.SelectedIndex = 0
                        cboCCOrderBy2.Items.Remove(sValue)
                    End If
                    If cboCCOrderBy1.Visible Then
                        If cboCCOrderBy1.SelectedItem = sValue Then cboCCOrderBy1.SelectedIndex = 0
                        cboCCOrderBy1.Items.Remove(sValue)
                    End If
                End If
            End If

        End With
        ' Save reports failure through sError. Every single change is saved at once, so a failure
        ' here only warns and does not undo the control change.
        If Not dloClientContact.Save(sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, "Save Directory Listing Options Error")
    End Sub

    Private Sub DirectoryListing_Contact_SettingChanged(sender As Object, e As EventArgs) _
                Handles chkDLC.CheckedChanged, chkDLCName.CheckedChanged, rDLCFL.CheckedChanged,
                    rDLCLF.CheckedChanged, chkDLCPrimaryOwner.CheckedChanged,
                    chkDLCAllOtherOwners.CheckedChanged, chkDLCPrimaryOccupant.CheckedChanged,
                    chkDLCAllOtherOccupants.CheckedChanged, chkDLCThirdParties.CheckedChanged,
                    chkDLCSplitSpouse.CheckedChanged, chkDLCUnitAddress.CheckedChanged,
                    chkDLCUnitAddress1.CheckedChanged, chkDLCUnitAddress2.CheckedChanged,
                    chkDLCUnitUnitNumber.CheckedChanged, chkDLCUnitLotNumber.CheckedChanged,
                    chkDLCUnitCity.CheckedChanged, chkDLCUnitOneLine.CheckedChanged,
                    chkDLCUnitCountry.CheckedChanged, chkDLCUnitZipCode.CheckedChanged,
                    chkDLCUnitState.CheckedChanged, chkDLCMailingAddress.CheckedChanged,
                    chkDLCMailingAddress1.CheckedChanged, chkDLCMailingAddress2.CheckedChanged,
                    chkDLCMailingUnitNumber.CheckedChanged, chkDLCMailingLotNumber.CheckedChanged,
                    chkDLCMailingCity.CheckedChanged, chkDLCMailingOneLine.CheckedChanged,
                    chkDLCMailingCountry.CheckedChanged, chkDLCMailingZipCode.CheckedChanged,
                    chkDLCMailingState.CheckedChanged, chkDLCPhone.CheckedChanged,
                    chkDLCEmail.CheckedChanged, chkDLCOwnersCanView.CheckedChanged,
                    cboCOrderBy1.SelectedIndexChanged, cboCOrderBy2.SelectedIndexChanged,
                    cboCOrderBy3.SelectedIndexChanged, chkDLCDesc1.CheckedChanged,
                    chkDLCDesc2.CheckedChanged, chkDLCDesc3.CheckedChanged
        If bIsLoading Then Return

        Dim sError As String = ""
        With dloContact
            .Show = chkDLC.Checked
            .Name = chkDLCName.Checked
            ' Only rDLCFL is stored. Its partner rDLCLF is wired here only so that switching the
            ' choice triggers a save.
            .NameFirstLast = rDLCFL.Checked
            .PrimaryOwner = chkDLCPrimaryOwner.Checked
            .AllOtherOwners = chkDLCAllOtherOwners.Checked
            .PrimaryOccupant = chkDLCPrimaryOccupant.Checked
            .AllOtherOccupants = chkDLCAllOtherOccupants.Checked
            .ThirdParties = chkDLCThirdParties.Checked
            .SplitSpouse = chkDLCSplitSpouse.Checked
            .UnitAddress = chkDLCUnitAddress.Checked
            .UnitAddress1 = chkDLCUnitAddress1.Checked
            .UnitAddress2 = chkDLCUnitAddress2.Checked
            .UnitUnitNumber = chkDLCUnitUnitNumber.Checked
            .UnitLotNumber = chkDLCUnitLotNumber.Checked
            .UnitCity = chkDLCUnitCity.Checked
            .UnitAddressOneLine = chkDLCUnitOneLine.Checked
            .UnitState = chkDLCUnitState.Checked
            .UnitZipCode = chkDLCUnitZipCode.Checked
            .UnitCountry = chkDLCUnitCountry.Checked
            .MailingAddress = chkDLCMailingAddress.Checked
            .MailingAddress1 = chkDLCMailingAddress1.Checked
            .MailingAddress2 = chkDLCMailingAddress2.Checked
            .MailingUnitNumber = chkDLCMailingUnitNumber.Checked
            .MailingLotNumber = chkDLCMailingLotNumber.Checked
            .MailingCity = chkDLCMailingCity.Checked
            .MailingAddressOneLine = chkDLCMailingOneLine.Checked
            .MailingState = chkDLCMailingState.Checked
            .MailingZipCode = chkDLCMailingZipCode.Checked
            .MailingCountry = chkDLCMailingCountry.Checked
            .Phone = chkDLCPhone.Checked
            .Email = chkDLCEmail.Checked
            ' Photo is always stored as False for contacts.
            .Photo = False
            .ColumnOrder = BuildColumnOrderString(pnlDLC, lstDLCOrder)
            .OrderBy = BuildOrderByString(pnlDLC)
            .OwnersCanView = chkDLCOwnersCanView.Checked

            Dim sValue As String = ""
            ' Same pruning as the client contact handler: combos run from 3 down to 1 so that
            ' resetting combo 1 cannot hide the others before their item is removed.
            If sender.Tag IsNot Nothing Then
                sValue = sender.Tag.ToString
                If sValue <> "" Then
                    If cboCOrderBy3.Visible Then
                        If cboCOrderBy3.SelectedItem = sValue Then cboCOrderBy3.SelectedIndex = 0
                        cboCOrderBy3.Items.Remove(sValue)
                    End If
                    If cboCOrderBy2.Visible Then
                        If cboCOrderBy2.SelectedItem = sValue Then cboCOrderBy2.SelectedIndex = 0
                        cboCOrderBy2.Items.Remove(sValue)
                    End If
                    If cboCOrderBy1.Visible Then
                        If cboCOrderBy1.SelectedItem = sValue Then cboCOrderBy1.SelectedIndex = 0
                        cboCOrderBy1.Items.Remove(sValue)
                    End If
                End If
            End If

        End With
        ' As above, a failed save only shows sError and leaves the controls as they are.
        If Not dloContact.Save(sError) Then MsgBox(sError, MsgBoxStyle.Exclamation, "Save Directory Listing Options Error")

    End Sub

    ''' <summary>
    ''' Walks the TGCheckBoxes that sit directly in pnl or in a PanelControl one level down. A
    ''' checkbox with a non-empty Tag appends its Tag to lst when it is checked and not yet listed,
    ''' and removes it when it is cleared and listed. Items already in lst keep their places, so
    ''' order set with the up and down buttons survives. Example: lst holds name, email and the user
    ''' checks phone (Tag "phone"), giving "name|email|phone".
    ''' </summary>
    Private Function BuildColumnOrderString(ByRef pnl As PanelControl, ByRef lst As TGListBox) As String
        'BuildColumnOrderString:  Compiles the checked options as they appear in the Settings to a string separated by | characters.

        Dim sReturn As String = ""

        ' Checkboxes nested deeper than one inner panel are never seen, so their columns cannot
        ' enter the order list.
        For Each ctl As Control In pnl.Controls
            If TypeOf ctl Is PanelControl Then
                For Each ctl2 As Control In ctl.Controls
                    If TypeOf ctl2 Is TGCheckBox AndAlso ctl2.Tag IsNot Nothing Then
                        Dim sValue As String = ctl2.Tag.ToString
                        If sValue <> "" Then
                            ' And evaluates both sides. The Contains check keeps each Tag in the
                            ' list at most once, which the move buttons rely on.
                            If CType(ctl2, TGCheckBox).Checked And Not lst.Items.Contains(sValue) Then
                                lst.Items.Add(sValue)
                            ElseIf Not CType(ctl2, TGCheckBox).Checked And lst.Items.Contains(sValue) Then
                                lst.Items.Remove(sValue)
                            End If
                        End If
                    End If
                Next
            ElseIf TypeOf ctl Is TGCheckBox AndAlso ctl.Tag IsNot Nothing Then
                Dim sValue As String = ctl.Tag.ToString
                If sValue <> "" Then
                    If CType(ctl, TGCheckBox).Checked And Not lst.Items.Contains(sValue) Then
                        lst.Items.Add(sValue)
                    ElseIf Not CType(ctl, TGCheckBox).Checked And lst.Items.Contains(sValue) Then
                        lst.Items.Remove(sValue)
                    End If
                End If
            End If
        Next

        ' A "term" column replaces separate startdate and enddate columns, so they are removed
        ' whenever term is present.
        If pnl Is pnlDLCC Then
            If lst.Items.Contains("term") Then
                lst.Items.Remove("startdate")
                lst.Items.Remove("enddate")
            End If
            ' With one-line address on, only the combined "address" column stays and every
            ' separate part is removed. With it off, the combined column is removed and the
            ' checked parts stay.
            If chkDLCCOneLine.Checked Then
                lst.Items.Remove("address1")
                lst.Items.Remove("address2")
                lst.Items.Remove("unitnumber")
                lst.Items.Remove("lotnumber")
                lst.Items.Remove("city")
                lst.Items.Remove("state")
                lst.Items.Remove("zipcode")
                lst.Items.Remove("country")
            Else
                lst.Items.Remove("address")
            End If
        ElseIf pnl Is pnlDLC Then
            ' Unit and mailing addresses follow the same one-line rule on their own, each with its
            ' own prefixed column names.
            If chkDLCUnitOneLine.Checked Then
                lst.Items.Remove("unitaddress1")
                lst.Items.Remove("unitaddress2")
                lst.Items.Remove("unitunitnumber")
                lst.Items.Remove("unitlotnumber")
                lst.Items.Remove("unitcity")
                lst.Items.Remove("unitstate")
                lst.Items.Remove("unitzipcode")
                lst.Items.Remove("unitcountry")
            Else
                lst.Items.Remove("unitaddress")
            End If
            If chkDLCMailingOneLine.Checked Then
                lst.Items.Remove("mailingaddress1")
                lst.Items.Remove("mailingaddress2")
                lst.Items.Remove("mailingunitnumber")
                lst.Items.Remove("mailinglotnumber")
                lst.Items.Remove("mailingcity")
                lst.Items.Remove("mailingstate")
                lst.Items.Remove("mailingzipcode")
                lst.Items.Remove("mailingcountry")
            Else
                lst.Items.Remove("mailingaddress")
            End If
        End If

        ' Joins the list in display order with "|". An empty list gives an empty string.
        For Each s As String In lst.Items
            If sReturn = "" Then
                sReturn = s.ToString
            Else
                sReturn &= "|" & s.ToString
            End If
        Next

        Return sReturn

    End Function

    ''' <summary>
    ''' Encodes the sort as "column:A" or "column:D" pairs joined by "|". Index 0 in a combo means
    ''' no sort, and a level is read only when the level before it is set. Example: combo 1 "name"
    ''' with Desc1 cleared, combo 2 "city" with Desc2 checked and combo 3 at index 0 give
    ''' "name:A|city:D".
    ''' </summary>
    Private Function BuildOrderByString(pnl As PanelControl) As String

        Dim sReturn As String = ""
        ' Any panel other than pnlDLCC reads the contact combos.
        If pnl Is pnlDLCC Then
            If cboCCOrderBy1.SelectedIndex > 0 Then
                sReturn = cboCCOrderBy1.SelectedItem & ":" & IIf(chkDLCCDesc1.Checked, "D", "A")
                If cboCCOrderBy2.SelectedIndex > 0 Then
                    sReturn &= "|" & cboCCOrderBy2.SelectedItem & ":" & IIf(chkDLCCDesc2.Checked, "D", "A")
                    If cboCCOrderBy3.SelectedIndex > 0 Then
                        sReturn &= "|" & cboCCOrderBy3.SelectedItem & ":" & IIf(chkDLCCDesc3.Checked, "D", "A")
                    End If
                End If
            End If
        ElseIf cboCOrderBy1.SelectedIndex > 0 Then
            sReturn = cboCOrderBy1.SelectedItem & ":" & IIf(chkDLCDesc1.Checked, "D", "A")
            If cboCOrderBy2.SelectedIndex > 0 Then
                sReturn &= "|" & cboCOrderBy2.SelectedItem & ":" & IIf(chkDLCDesc2.Checked, "D", "A")
                If cboCOrderBy3.SelectedIndex > 0 Then
                    sReturn &= "|" & cboCOrderBy3.SelectedItem & ":" & IIf(chkDLCDesc3.Checked, "D", "A")
                End If
            End If
        End If

        Return sReturn
    End Function

    Private Sub lstDLCCOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDLCCOrder.SelectedIndexChanged
        'lstDLCCOrder_SelectedIndexChanged:  various events to make certain buttons enabled or disabled.
        pCCUp.Enabled = lstDLCCOrder.SelectedIndex > 0
        ' With no selection SelectedIndex is -1, which disables Up but leaves Down enabled for a
        ' non-empty list. The click handler's Nothing check covers that case.
        pCCDown.Enabled = lstDLCCOrder.SelectedIndex < lstDLCCOrder.Items.Count - 1
    End Sub

    Private Sub pCCUp_Click(sender As Object, e As EventArgs) Handles pCCUp.Click
        If lstDLCCOrder.SelectedItem Is Nothing Then Exit Sub
        ' The index is captured before removal. Removing by value hits the selected item because
        ' Tags are listed at most once. Example: [a,b,c] with c (index 2) selected, remove to get
        ' [a,b], insert at 1 to get [a,c,b].
        Dim x = lstDLCCOrder.SelectedIndex
        Dim sel As String = lstDLCCOrder.SelectedItem.ToString
        lstDLCCOrder.Items.Remove(sel)
        lstDLCCOrder.Items.Insert(x - 1, sel)
        ' Reselecting raises SelectedIndexChanged, so the button states update for the new
        ' position.
        lstDLCCOrder.SelectedItem = sel
        ' Reruns the settings handler so that the reordered list is saved as ColumnOrder.
        DirectoryListing_ClientContact_SettingChanged(sender, e)
    End Sub

    Private Sub pCCDown_Click(sender As Object, e As EventArgs) Handles pCCDown.Click
        If lstDLCCOrder.SelectedItem Is Nothing Then Exit Sub
        Dim x = lstDLCCOrder.SelectedIndex
        Dim sel As String = lstDLCCOrder.SelectedItem.ToString
        lstDLCCOrder.Items.Remove(sel)
        ' Inserting at x+1 after removal puts the item after its old neighbour. Example: [a,b,c]
        ' with a (index 0) selected, remove to get [b,c], insert at 1 to get [b,a,c].
        lstDLCCOrder.Items.Insert(x + 1, sel)
        lstDLCCOrder.SelectedItem = sel
        ' Saves the moved order through the client contact handler.
        DirectoryListing_ClientContact_SettingChanged(sender, e)
    End Sub

    Private Sub lstDLCOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDLCOrder.SelectedIndexChanged
        'lstDLCOrder_SelectedIndexChanged:  various events to make certain buttons enabled or disabled.
        pCUp.Enabled = lstDLCOrder.SelectedIndex > 0
        ' Same button enabling as the client contact order list, including Down staying enabled
        ' with no selection.
        pCDown.Enabled = lstDLCOrder.SelectedIndex < lstDLCOrder.Items.Count - 1
    End Sub

    Private Sub pCUp_Click(sender As Object, e As EventArgs) Handles pCUp.Click
        If lstDLCOrder.SelectedItem Is Nothing Then Exit Sub
        ' Same move as pCCUp_Click, applied to the contact order list.
        Dim x = lstDLCOrder.SelectedIndex
        Dim sel As String = lstDLCOrder.SelectedItem.ToString
        lstDLCOrder.Items.Remove(sel)
        lstDLCOrder.Items.Insert(x - 1, sel)
        lstDLCOrder.SelectedItem = sel
        ' Reruns the contact handler so the new order is saved.
        DirectoryListing_Contact_SettingChanged(sender, e)
    End Sub

    Private Sub pCDown_Click(sender As Object, e As EventArgs) Handles pCDown.Click
        If lstDLCOrder.SelectedItem Is Nothing Then Exit Sub
        ' Same arithmetic as pCCDown_Click: remove, then insert at x+1.
        Dim x = lstDLCOrder.SelectedIndex
        Dim sel As String = lstDLCOrder.SelectedItem.ToString
        lstDLCOrder.Items.Remove(sel)
        lstDLCOrder.Items.Insert(x + 1, sel)
        lstDLCOrder.SelectedItem = sel
        ' Reruns the contact handler so the new order is saved.
        DirectoryListing_Contact_SettingChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Setting level 1 to none hides levels 2 and 3, clears their descending flags and resets them,
    ''' so BuildOrderByString cannot pick up stale selections. These assignments raise events that
    ''' also run DirectoryListing_ClientContact_SettingChanged.
    ''' </summary>
    Private Sub cboCCOrderBy1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCCOrderBy1.SelectedIndexChanged
        'cboCCOrderBy1_SelectedIndexChanged:  determines which combobox within order options are available to edit.
        If cboCCOrderBy1.SelectedIndex = 0 Then
            lblCCOrderBy2.Visible = False
            cboCCOrderBy2.Visible = False
            chkDLCCDesc2.Visible = False
            chkDLCCDesc2.Checked = False
            ' Index 0 is used only when the combo has items. An empty combo gets -1, since setting
            ' 0 on an empty list would be out of range.
            If cboCCOrderBy2.Items.Count > 0 Then
                cboCCOrderBy2.SelectedIndex = 0
            Else
                cboCCOrderBy2.SelectedIndex = -1
            End If
            lblCCOrderBy3.Visible = False
            cboCCOrderBy3.Visible = False
            chkDLCCDesc3.Visible = False
            chkDLCCDesc3.Checked = False
            If cboCCOrderBy3.Items.Count > 0 Then
                cboCCOrderBy3.SelectedIndex = 0
            Else
                cboCCOrderBy3.SelectedIndex = -1
            End If
        Else
            ' Any real level 1 choice shows level 2 and refills its items through
            ' LoadOrderOptions. Level 3 stays as it was here.
            lblCCOrderBy2.Visible = True
            cboCCOrderBy2.Visible = True
            chkDLCCDesc2.Visible = True
            LoadOrderOptions(cboCCOrderBy2, "")
        End If

    End Sub

#End Region

End Class
