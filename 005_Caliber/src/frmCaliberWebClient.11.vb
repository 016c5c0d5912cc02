' Keeps two directory-listing option objects, one for client contacts and one for contacts, in
' step with the checkboxes, radio buttons and sort combos on their panels, and saves after every
' change. Each setting handler copies the controls' state into its option object, builds a
' column-order string from the checked boxes and an ordering list, and builds a sort string from
' three combo levels. It then calls Save and shows a message box if the save fails. The up/down
' arrow handlers reorder a column list and then call the same setting handler, so the new order is
' saved at once. The order lists are shared state: BuildColumnOrderString edits them in place, so
' they keep the user's ordering between calls. The bIsLoading flag must be set while the form
' fills these controls, or each programmatic fill would trigger a save.
#Region " Imports "

Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports AlmeVo.modDatePattern
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
#End Region

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Directory Listing Options "

    ''' <summary>
    ''' Shared handler for every client-contact listing control. Any one change rewrites the whole
    ''' option object from the current control states and saves it, so the object and the panel
    ''' never drift apart.
    ''' </summary>
    Private Sub DirectoryListing_ClientContact_SettingChanged(sender As Object, e As EventArgs) Handles chkDLCC.CheckedChanged, chkDLCCDesc3.CheckedChanged, chkDLCCDesc2.CheckedChanged, chkDLCCDesc1.CheckedChanged, cboCCOrderBy3.SelectedIndexChanged, cboCCOrderBy2.SelectedIndexChanged, cboCCOrderBy1.SelectedIndexChanged, chkDLCCDateRange.CheckedChanged, chkDLCCEnd.CheckedChanged, chkDLCCStart.CheckedChanged, chkDLCCPhoto.CheckedChanged, chkDLCCEmail.CheckedChanged, chkDLCCPhone.CheckedChanged, chkDLCCName.CheckedChanged, chkDLCCTitle.CheckedChanged, chkDLCCOneLine.CheckedChanged, chkDLCCCountry.CheckedChanged, chkDLCCZipCode.CheckedChanged, chkDLCCState.CheckedChanged, chkDLCCCity.CheckedChanged, chkDLCCLotNumber.CheckedChanged, chkDLCCUnitNumber.CheckedChanged, chkDLCCAddress2.CheckedChanged, chkDLCCAddress1.CheckedChanged, chkDLCCAddress.CheckedChanged, chkCWLayout.CheckedChanged, chkDLCCOwnersCanView.CheckedChanged
        ' Controls changed while the form is being filled must not be written back or saved.
        If Me.bIsLoading Then Exit Sub

        Dim sTitle As String = ""

        Dim bSaveSuccess As Boolean

        ' The client-contact option object is created on first change if none was loaded. The
        ' contact handler below has no such fallback and expects dloContact to exist already.
        If Me.curDLOClientContact Is Nothing Then
            Me.curDLOClientContact = New ClientContactDirectoryListingOption(AlmeVo.Enums.ObjectTypes.Contact)
        End If

        With Me.curDLOClientContact
            .Show = chkDLCC.Checked
            .Name = chkDLCCName.Checked
            .CWLayout = chkCWLayout.Checked
            .UnitAddress = chkDLCCAddress.Checked
            .UnitAddress1 = chkDLCCAddress1.Checked
            .UnitAddress2 = chkDLCCAddress2.Checked
            .UnitUnitNumber = chkDLCCUnitNumber.Checked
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
            .ColumnOrder = Me.BuildColumnOrderString(Me.pnlDLCC, Me.lstDLCCOrder)

            .OrderBy = Me.BuildOrderByString(Me.pnlDLCC)

            .OwnersCanView = chkDLCCOwnersCanView.Checked

            ' The date-range choice only applies when both the start and end dates are shown. With
            ' only one checked, the box is hidden.
            chkDLCCDateRange.Visible = (.StartDate And .EndDate)

            ' It is also unchecked, so a hidden box is never left on.
            If Not (.StartDate And .EndDate) Then
                chkDLCCDateRange.Checked = False
            End If

            pnlDLCC.Refresh()

            Dim sOrderBy As String = ""

            ' A sender with a non-empty Tag (a column key on the checkboxes) has that key dropped
            ' from every visible sort combo. A combo currently set to that key is first reset to
            ' index 0, which means no sort, before the item is removed.
            If Not (CType(sender, Control).Tag Is Nothing) Then
                sOrderBy = CType(sender, Control).Tag.ToString

                If sOrderBy <> "" Then
                    If cboCCOrderBy3.Visible Then
                        If cboCCOrderBy3.SelectedItem = sOrderBy Then
                            cboCCOrderBy3.SelectedIndex = 0
                        End If

                        cboCCOrderBy3.Items.Remove(sOrderBy)
                    End If

                    If cboCCOrderBy2.Visible Then
                        If cboCCOrderBy2.SelectedItem = sOrderBy Then
                            cboCCOrderBy2.SelectedIndex = 0
                        End If

                        cboCCOrderBy2.Items.Remove(sOrderBy)
                    End If

                    If cboCCOrderBy1.Visible Then
                        If cboCCOrderBy1.SelectedItem = sOrderBy Then
                            cboCCOrderBy1.SelectedIndex = 0
                        End If

                        cboCCOrderBy1.Items.Remove(sOrderBy)
                    End If
                End If
            End If
        End With


        ' Save reports success as a Boolean. On failure, the text shown is whatever Save leaves in
        ' sTitle.
        bSaveSuccess = Me.curDLOClientContact.Save(sTitle)
        If Not bSaveSuccess Then MsgBox(sTitle, MsgBoxStyle.Exclamation, "Save Directory Listing Options Error")

    End Sub

    ''' <summary>
    ''' Contact counterpart of the client-contact handler. It covers the owner, occupant and
    ''' third-party filters, the name order, and separate unit and mailing address parts, and again
    ''' rebuilds and saves the whole option object on every change.
    ''' </summary>
    Private Sub DirectoryListing_Contact_SettingChanged(sender As Object, e As EventArgs) Handles chkDLC.CheckedChanged, chkDLCSplitSpouse.CheckedChanged, chkDLCThirdParties.CheckedChanged, chkDLCAllOtherOccupants.CheckedChanged, chkDLCPrimaryOccupant.CheckedChanged, chkDLCAllOtherOwners.CheckedChanged, chkDLCPrimaryOwner.CheckedChanged, chkDLCEmail.CheckedChanged, chkDLCPhone.CheckedChanged, rDLCFL.CheckedChanged, rDLCLF.CheckedChanged, chkDLCName.CheckedChanged, chkDLCMailingOneLine.CheckedChanged, chkDLCMailingCountry.CheckedChanged, chkDLCMailingZipCode.CheckedChanged, chkDLCMailingState.CheckedChanged, chkDLCMailingCity.CheckedChanged, chkDLCMailingUnitNumber.CheckedChanged, chkDLCMailingAddress2.CheckedChanged, chkDLCMailingAddress1.CheckedChanged, chkDLCMailingAddress.CheckedChanged, chkDLCUnitOneLine.CheckedChanged, chkDLCUnitCountry.CheckedChanged, chkDLCUnitZipCode.CheckedChanged, chkDLCUnitState.CheckedChanged, chkDLCUnitCity.CheckedChanged, chkDLCUnitLotNumber.CheckedChanged, chkDLCUnitUnitNumber.CheckedChanged, chkDLCUnitAddress2.CheckedChanged, chkDLCUnitAddress1.CheckedChanged, chkDLCUnitAddress.CheckedChanged, chkDLCDesc3.CheckedChanged, chkDLCDesc2.CheckedChanged, chkDLCOwnersCanView.CheckedChanged, cboCOrderBy3.SelectedIndexChanged, cboCOrderBy2.SelectedIndexChanged, cboCOrderBy1.SelectedIndexChanged
        If Me.bIsLoading Then Exit Sub

        Dim sTitle As String = ""

        Dim bSaveSuccess As Boolean
        With Me.dloContact
            .Show = chkDLC.Checked
            .Name = chkDLCName.Checked
            ' The two radio buttons choose the name order. Only the first-last button is stored,
            ' so "last, first" is saved as NameFirstLast = False.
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
            .UnitState = chkDLCUnitState.Checked
            .UnitZipCode = chkDLCUnitZipCode.Checked
            .UnitCountry = chkDLCUnitCountry.Checked
            .UnitAddressOneLine = chkDLCUnitOneLine.Checked

            .MailingAddress = chkDLCMailingAddress.Checked
            .MailingAddress1 = chkDLCMailingAddress1.Checked
            .MailingAddress2 = chkDLCMailingAddress2.Checked
            .MailingUnitNumber = chkDLCMailingUnitNumber.Checked
            .MailingCity = chkDLCMailingCity.Checked
            .MailingState = chkDLCMailingState.Checked
            .MailingZipCode = chkDLCMailingZipCode.Checked
            .MailingCountry = chkDLCMailingCountry.Checked
            .MailingAddressOneLine = chkDLCMailingOneLine.Checked

            .Phone = chkDLCPhone.Checked
            .Email = chkDLCEmail.Checked

            .OrderBy = Me.BuildOrderByString(Me.pnlDLC)
            .ColumnOrder = Me.BuildColumnOrderString(Me.pnlDLC, Me.lstDLCOrder)

            .OwnersCanView = chkDLCOwnersCanView.Checked

            Dim sOrderBy As String = ""

            ' Same sort-key removal as the client-contact handler, applied to this panel's combos.
            If Not (CType(sender, Control).Tag Is Nothing) Then
                sOrderBy = CType(sender, Control).Tag.ToString

                If sOrderBy <> "" Then
                    If cboCOrderBy3.Visible Then
                        If cboCOrderBy3.SelectedItem = sOrderBy Then
                            cboCOrderBy3.SelectedIndex = 0
                        End If

                        cboCOrderBy3.Items.Remove(sOrderBy)
                    End If

                    If cboCOrderBy2.Visible Then
                        If cboCOrderBy2.SelectedItem = sOrderBy Then
                            cboCOrderBy2.SelectedIndex = 0
                        End If

                        cboCOrderBy2.Items.Remove(sOrderBy)
                    End If

                    If cboCOrderBy1.Visible Then
                        If cboCOrderBy1.SelectedItem = sOrderBy Then
                            cboCOrderBy1.SelectedIndex = 0
                        End If

                        cboCOrderBy1.Items.Remove(sOrderBy)
                    End If
                End If
            End If
        End With

        ' Any save failure is reported with the text that Save puts in sTitle.
        bSaveSuccess = dloContact.Save(sTitle)
        If Not bSaveSuccess Then MsgBox(sTitle, MsgBoxStyle.Exclamation, "Save Directory Listing Options Error")

    End Sub

    ' Column order lists: the arrows move the selected column and save, as on frmCaliberWebMaster.
    Private Sub lstDLCCOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDLCCOrder.SelectedIndexChanged
        ' Up is enabled only below the first row and Down only above the last row. MoveOrderItem
        ' relies on this to keep its insert index in range.
        pCCUp.Enabled = lstDLCCOrder.SelectedIndex > 0
        pCCDown.Enabled = lstDLCCOrder.SelectedIndex < lstDLCCOrder.Items.Count - 1
    End Sub

    Private Sub pCCUp_Click(sender As Object, e As EventArgs) Handles pCCUp.Click
        ' The list is reordered first and then the setting handler runs, so the saved ColumnOrder
        ' reflects the new position.
        MoveOrderItem(lstDLCCOrder, -1)
        DirectoryListing_ClientContact_SettingChanged(sender, e)
    End Sub

    Private Sub pCCDown_Click(sender As Object, e As EventArgs) Handles pCCDown.Click
        MoveOrderItem(lstDLCCOrder, 1)
        DirectoryListing_ClientContact_SettingChanged(sender, e)
    End Sub

    Private Sub lstDLCOrder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstDLCOrder.SelectedIndexChanged
        pCUp.Enabled = lstDLCOrder.SelectedIndex > 0
        pCDown.Enabled = lstDLCOrder.SelectedIndex < lstDLCOrder.Items.Count - 1
    End Sub

    Private Sub pCUp_Click(sender As Object, e As EventArgs) Handles pCUp.Click
        MoveOrderItem(lstDLCOrder, -1)
        DirectoryListing_Contact_SettingChanged(sender, e)
    End Sub

    Private Sub pCDown_Click(sender As Object, e As EventArgs) Handles pCDown.Click
        MoveOrderItem(lstDLCOrder, 1)
        DirectoryListing_Contact_SettingChanged(sender, e)
    End Sub

    ' Same rules as frmCaliberWebMaster: checked boxes (their Tag is the column key) are kept in
    ' lst in the user's order, joined with "|"; address parts give way to the one-line address.
    Private Function BuildColumnOrderString(pnl As Panel, lst As ControlsLib.TGListBox) As String
        ' Checkboxes are collected from the panel itself and from panels directly inside it. Boxes
        ' nested any deeper are not seen.
        Dim boxes As New List(Of ControlsLib.TGCheckBox)
        For Each ctl As Control In pnl.Controls
            If TypeOf ctl Is Panel Then
                boxes.AddRange(ctl.Controls.OfType(Of ControlsLib.TGCheckBox))
            ElseIf TypeOf ctl Is ControlsLib.TGCheckBox Then
                boxes.Add(ctl)
            End If
        Next
        ' The list is updated, not rebuilt. A newly checked key is appended at the end, an
        ' unchecked key is removed, and keys already present keep the position the user gave them.
        ' For example, with {name, phone}, checking email gives {name, phone, email}.
        For Each chk As ControlsLib.TGCheckBox In boxes
            ' Boxes without a Tag, such as the Desc and option boxes if untagged, take no part in
            ' the column order.
            If chk.Tag Is Nothing OrElse chk.Tag.ToString = "" Then Continue For
            Dim sValue As String = chk.Tag.ToString
            If chk.Checked And Not lst.Items.Contains(sValue) Then
                lst.Items.Add(sValue)
            ElseIf Not chk.Checked And lst.Items.Contains(sValue) Then
                lst.Items.Remove(sValue)
            End If
        Next

        If pnl Is pnlDLCC Then
            ' When the "term" column is present, the separate start and end date columns are
            ' dropped from the order.
            If lst.Items.Contains("term") Then
                lst.Items.Remove("startdate")
                lst.Items.Remove("enddate")
            End If
            RemoveAddressParts(lst, "", chkDLCCOneLine.Checked)
        ElseIf pnl Is pnlDLC Then
            ' Contact lists prefix address keys with "unit" or "mailing", so each address block is
            ' trimmed on its own one-line setting.
            RemoveAddressParts(lst, "unit", chkDLCUnitOneLine.Checked)
            RemoveAddressParts(lst, "mailing", chkDLCMailingOneLine.Checked)
        End If

        ' The remaining items are joined in list order. For example, {name, phone, email} becomes
        ' "name|phone|email".
        Return String.Join("|", lst.Items.Cast(Of Object).Select(Function(s) s.ToString))
    End Function

    ''' <summary>
    ''' Keeps either the one-line address key or its separate parts, never both. With prefix "unit"
    ''' and oneLine on, "unitaddress1" through "unitcountry" are removed. With oneLine off,
    ''' "unitaddress" is removed.
    ''' </summary>
    Private Sub RemoveAddressParts(lst As ControlsLib.TGListBox, prefix As String, oneLine As Boolean)
        If oneLine Then
            For Each part As String In {"address1", "address2", "unitnumber", "lotnumber", "city", "state", "zipcode", "country"}
                lst.Items.Remove(prefix & part)
            Next
        Else
            lst.Items.Remove(prefix & "address")
        End If
    End Sub

    ' "key:A|key:D" per sort level (D when its Desc box is checked); index 0 means no sort and a
    ' level counts only when every level above it is set.
    Private Function BuildOrderByString(pnl As Panel) As String
        ' Any panel other than pnlDLCC falls through to the contact combos.
        If pnl Is pnlDLCC Then
            Return BuildOrderByLevels({cboCCOrderBy1, cboCCOrderBy2, cboCCOrderBy3}, {chkDLCCDesc1, chkDLCCDesc2, chkDLCCDesc3})
        End If
        Return BuildOrderByLevels({cboCOrderBy1, cboCOrderBy2, cboCOrderBy3}, {chkDLCDesc1, chkDLCDesc2, chkDLCDesc3})
    End Function

    ''' <summary>
    ''' cbos and descs are paired by index, so level i's direction comes from descs(i).
    ''' </summary>
    Private Function BuildOrderByLevels(cbos As ControlsLib.BMComboBox(), descs As ControlsLib.TGCheckBox()) As String
        Dim sReturn As String = ""
        For i As Integer = 0 To cbos.Length - 1
            ' The first level left at index 0 ends the string. For example, level 1 = name with
            ' Desc unchecked, level 2 = index 0 and level 3 = email gives "name:A", and level 3 is
            ' ignored.
            If cbos(i).SelectedIndex <= 0 Then Exit For
            ' The separator is added only before the second and later levels, so there is no
            ' leading "|".
            sReturn &= IIf(sReturn = "", "", "|") & cbos(i).SelectedItem & ":" & IIf(descs(i).Checked, "D", "A")
        Next
        Return sReturn
    End Function

    Private Sub MoveOrderItem(lst As ControlsLib.TGListBox, offset As Integer)
        ' With nothing selected there is nothing to move.
        If lst.SelectedItem Is Nothing Then Exit Sub
        Dim x As Integer = lst.SelectedIndex
        Dim sel As String = lst.SelectedItem.ToString
        ' Remove-then-insert at x + offset shifts one place. For example, {a,b,c} with b selected
        ' and offset -1 gives {b,a,c}, and offset 1 gives {a,c,b}.
        lst.Items.RemoveAt(x)
        lst.Items.Insert(x + offset, sel)
        ' The moved item is selected again so repeated clicks keep moving the same column.
        lst.SelectedItem = sel
    End Sub

#End Region

End Class
