' Handles the events of a form that maintains report groups: choosing, adding, renaming and
' removing groups in cmbGroups, moving reports between the all-reports grid and the
' selected-reports grid, reordering the selection, and saving. Selecting a group rebuilds
' dgSelectedReports by matching the group's ChildReports against rows already in dgAllReports, so
' that grid must be filled before a group is selected. Deleted groups wait in mARDeleted and are
' saved only by Save, after the remaining groups. When mClientID is positive, the email and web
' panels are shown and groups are saved as client overrides.
Imports SharedObjects
Imports AlmeVo
Imports Common_Objects

Partial Public Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmManageReportGroups_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Selecting the first group raises SelectedIndexChanged, which fills the selected-reports
        ' grid.
        If cmbGroups.Items.Count > 0 Then cmbGroups.SelectedIndex = 0

        pnlEmail.Visible = (mClientID > 0)
        pnlWeb.Visible = (mClientID > 0)

        ' With mClientID 0 the email and web panels are hidden, so the combo widens to 651 and
        ' stretches with the form; otherwise it stays 250 wide and fixed to the left.
        If mClientID = 0 Then
            cmbGroups.Width = 651
            cmbGroups.Anchor = AnchorStyles.Left + AnchorStyles.Right + AnchorStyles.Top
        Else
            cmbGroups.Width = 250
            cmbGroups.Anchor = AnchorStyles.Left + AnchorStyles.Top
        End If
    End Sub

    Private Sub cmbGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged
        ' bIsLoading stays True while the grid is rebuilt from the group and is reset after the
        ' sort at the end.
        bIsLoading = True
        'Clear the grid
        dgSelectedReports.Rows.Clear()
        Dim NewList As New ArrayList

        If cmbGroups.SelectedItem IsNot Nothing Then

            Dim _ReportGroup As ReportGroup = cmbGroups.SelectedItem
            ' The cover sheet falls back to the first entry, which is kept when CoverSheetID is 0
            ' or no item in cmbCoverSheet has a matching ID.
            cmbCoverSheet.SelectedIndex = 0
            If _ReportGroup.CoverSheetID > 0 Then
                For Each CoverSheet As ComboObj In cmbCoverSheet.Items
                    If CoverSheet.ID = _ReportGroup.CoverSheetID Then
                        cmbCoverSheet.SelectedItem = CoverSheet : Exit For
                    End If
                Next
            End If


            chkSendEmail.Checked = _ReportGroup.SendEmail
            ' Email addresses are loaded only when SendEmail is set; otherwise txtEmailAddresses
            ' keeps its earlier text while Panel4 is disabled.
            If chkSendEmail.Checked Then
                txtEmailAddresses.Text = _ReportGroup.EmailAddresses
                Panel4.Enabled = True
            Else
                Panel4.Enabled = False
            End If

            chkPostToWeb.Checked = _ReportGroup.PostToWeb
            If chkPostToWeb.Checked Then
                ' The web folder path gets " > " and the dynamic format appended only when
                ' UseDynamicFolder is on and the format is not empty; a format "yyyy" gives the
                ' folder path followed by " > yyyy".
                txtFolder.Text = CommonFunctions.GetWebDocFolder(_ReportGroup.WebCategoryID) & IIf(_ReportGroup.UseDynamicFolder And _ReportGroup.DynamicFolderFormat <> "", " > " & _ReportGroup.DynamicFolderFormat, "")
                pnlFolder.Enabled = True
                chkResale.Checked = _ReportGroup.Resale
                chkOverwriteReport.Checked = _ReportGroup.OverwriteReport
            Else
                ' When the group does not post to the web, the resale and overwrite boxes are
                ' cleared rather than loaded.
                pnlFolder.Enabled = False
                chkResale.Checked = False
                chkOverwriteReport.Checked = False
            End If

            'Fill the "right hand side" with the ReportGroup's Reports
            For Each _ChildReportGroup As ChildReportGroup In _ReportGroup.ChildReports
                ' Each child is matched by report ID against the rows of dgAllReports; a child
                ' with no matching row is not shown, and only the first match is used.
                For Each row As DataGridViewRow In dgAllReports.Rows
                    Dim rr As ReportComboObj = row.Tag
                    ' A copy is made so the selected row's Tag can carry the ChildReportGroup
                    ' while the all-reports row keeps its own object; ReportType is copied
                    ' separately onto the copy.
                    Dim rrr As New ReportComboObj(rr.ID, rr.ToString, rr.Tag)
                    rrr.ReportType = rr.ReportType
                    If _ChildReportGroup.ReportID = rrr.ID Then
                        _ChildReportGroup.Text = rr.ToString
                        ' The description is taken from the matching row in the all-reports grid
                        ' and passed on to build the new row's cells.
                        Dim d As String = sNull(row.Cells(colDesc.Index).Value, 0, True)
                        rrr.Tag = _ChildReportGroup
                        Dim NewRow As New DataGridViewRow
                        NewRow.CreateCells(dgSelectedReports, GetDGRArray(rrr, _ChildReportGroup, d))
                        NewRow.Tag = rrr
                        dgSelectedReports.Rows.Add(NewRow)
                        Exit For
                    End If
                Next
            Next
        End If

        ' Rows are added in ChildReports order and then sorted with DGSorter.
        dgSelectedReports.Sort(New DGSorter)
        bIsLoading = False
    End Sub

    Private Sub llAdd_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        Dim frm As New frmNameInput("Enter new Report Group name.", "Report Group - Add", "")
        If frm.ShowDialog = DialogResult.OK Then
            ' The new group belongs to mClientID and exists only in the combo until Save;
            ' selecting it clears the grid.
            Dim rg As New ReportGroup(mClientID)
            rg.ReportGroupName = frm.OutputText
            cmbGroups.Items.Add(rg)
            cmbGroups.SelectedItem = rg
        End If
    End Sub

    Private Sub llEdit_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If cmbGroups.SelectedItem Is Nothing Then
            MsgBox("You have not selected a Report Group to edit.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Dim rg As ReportGroup = cmbGroups.SelectedItem
        Dim frm As New frmNameInput("Enter new Report Group name.", "Report Group - Edit", rg.ReportGroupName)
        If frm.ShowDialog = DialogResult.OK Then
            rg.ReportGroupName = frm.OutputText
            ' Removing and re-adding makes the combo show the new name, and also moves the group
            ' to the end of the list.
            cmbGroups.Items.Remove(rg)
            cmbGroups.Items.Add(rg)
            cmbGroups.SelectedItem = rg
        End If
    End Sub

    Private Sub llDelete_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        If cmbGroups.SelectedItem Is Nothing Then
            MsgBox("You have not selected a Report Group to edit.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Dim rg As ReportGroup = cmbGroups.SelectedItem
        ' The group is flagged IsDeleted and moved out of cmbGroups into mARDeleted, so Save
        ' persists the deletion through rg.Save rather than saving it as a live group.
        rg.IsDeleted = True
        cmbGroups.Items.Remove(rg)
        If cmbGroups.Items.Count > 0 Then
            cmbGroups.SelectedIndex = 0
        Else
            ' With no groups left, the combo text is cleared.
            cmbGroups.Text = ""
        End If

        If mARDeleted Is Nothing Then
            ' mARDeleted is created on the first deletion.
            mARDeleted = New ArrayList
        End If
        mARDeleted.Add(rg)

        MsgBox("This Report Group (" & rg.ReportGroupName & ") has been removed, but won't be deleted until you click the 'Save' button to exit this screen.  Clicking the 'Cancel' button will restore this report group.", MsgBoxStyle.OkOnly, "Report Group Deleted")
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim msg As String = ""
        ' The button and context-menu handlers share AddReportToReportGroup and
        ' RemoveReportFromGroup, which return False and fill msg on failure.
        If Not AddReportToReportGroup(msg) Then MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
    End Sub

    Private Sub cmAllAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmAllAddReport.Click
        Dim msg As String = ""
        If Not AddReportToReportGroup(msg) Then MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim msg As String = ""
        If Not RemoveReportFromGroup(msg) Then MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
    End Sub

    Private Sub cmSelectedRemoveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSelectedRemoveReport.Click
        Dim msg As String = ""
        If Not RemoveReportFromGroup(msg) Then MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Nothing is saved when ViolatesPostToWeb returns True.
        If ViolatesPostToWeb() = True Then Exit Sub

        Dim msg As String = ""
        ' DialogResult is reset to None so the form stays open if any save fails; groups saved
        ' before the failure stay saved.
        DialogResult = DialogResult.None
        For Each rg As ReportGroup In cmbGroups.Items
            ' A positive client ID saves each group through SaveOverride; deleted groups below
            ' always go through Save.
            If mClientID > 0 Then
                If Not rg.SaveOverride(mClientID, msg) Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            Else
                If Not rg.Save(msg) Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
        Next

        If mARDeleted IsNot Nothing Then
            For Each rg As ReportGroup In mARDeleted
                If Not rg.Save(msg) Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            Next
        End If

        ' Reached only when every save has succeeded.
        DialogResult = DialogResult.OK
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Cancel closes without saving, so added, renamed and deleted groups are discarded here.
        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub dgAllReports_CellDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgAllReports.CellDoubleClick
        ' Double-clicking a row reuses the add and remove buttons' handlers.
        btnAdd.PerformClick()
    End Sub

    Private Sub dgSelectedReports_CellDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgSelectedReports.CellDoubleClick
        btnRemove.PerformClick()
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Moves the selected row up one place unless it is first; a row at index 2 is removed and
        ' reinserted at index 1.
        If dgSelectedReports.SelectedRows.Count <> 0 AndAlso dgSelectedReports.Rows.IndexOf(dgSelectedReports.SelectedRows(0)) > 0 Then

            Dim row As DataGridViewRow = dgSelectedReports.SelectedRows(0)
            Dim ix As Integer = dgSelectedReports.Rows.IndexOf(dgSelectedReports.SelectedRows(0)) - 1

            dgSelectedReports.Rows.Remove(row)
            dgSelectedReports.Rows.Insert(ix, row)

            dgSelectedReports.CurrentCell = row.Cells(0)
            ' Marking the group Changed records that its report order was edited.
            CType(cmbGroups.SelectedItem, ReportGroup).Changed = True
        End If

        ' SetOrder and the sort run even when no row moved.
        SetOrder()
        dgSelectedReports.Sort(New DGSorter)
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        ' Moves the selected row down one place unless it is last; with 4 rows, index 2 moves to
        ' 3, while index 3 stays put.
        If dgSelectedReports.SelectedRows.Count <> 0 AndAlso (dgSelectedReports.Rows.Count - 1) > dgSelectedReports.Rows.IndexOf(dgSelectedReports.SelectedRows(0)) Then

            Dim row As DataGridViewRow = dgSelectedReports.SelectedRows(0)
            Dim ix As Integer = dgSelectedReports.Rows.IndexOf(dgSelectedReports.SelectedRows(0)) + 1

            dgSelectedReports.Rows.Remove(row)
            dgSelectedReports.Rows.Insert(ix, row)

            dgSelectedReports.CurrentCell = row.Cells(0)
            CType(cmbGroups.SelectedItem, ReportGroup).Changed = True
        End If

        SetOrder()
        dgSelectedReports.Sort(New DGSorter)
    End Sub

End Class
