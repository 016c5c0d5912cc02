' These handlers copy edits from the form's controls into the ReportGroup selected in cmbGroups
' and set its Changed flag, and each one does nothing while bIsLoading is True. The helpers at the
' top and bottom read back a child report group's saved ReportParam entries. FindReportParam looks
' up each entry by type and falls back to a default, and the two Retrieve functions use it to fill
' the violation and architectural option forms. The context-menu handlers edit the display name of
' the report in the selected grid row and store it on that row's ChildReportGroup.
Imports Common_Objects
Imports Common_Objects.CommonFunctions
Imports AlmeVo.xNullFunctions
Imports ThemeTools.Functions
Imports ToolTips.ToolTipFunctions

Partial Public Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds one parameter record for a report. The value is kept as a String, so FindReportParam
    ''' later hands back that string, and Visual Basic converts it when it is assigned to a typed
    ''' option property.
    ''' </summary>
    Private Function CreateReportParam(ByVal clientId As Integer, ByVal type As ReportParam.ParamTypes, ByVal value As String, ByVal reportId As Integer) As ReportParam
        Dim rp As New ReportParam
        rp.ClientID = clientId
        rp.ParamType = type
        rp.ParamValue = value
        rp.ReportID = reportId
        Return rp
    End Function

    ''' <summary>
    ''' Fills the violation options form from the child group's saved parameters, with each property
    ''' getting its own default when no entry of that type exists.
    ''' </summary>
    Private Function RetrieveViolatonReportParams(ByVal rg As ChildReportGroup, ByRef frmVRO As Common_Objects.frmViolationsReportOptionsRG)
        ' StatusAll defaults to True. When it is True, the four individual status flags below are
        ' not read, so the form keeps its own values for them.
        frmVRO.StatusAll = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPStatusAll, True)
        If frmVRO.StatusAll = False Then
            frmVRO.OpenViolations = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPOpenViolations, False)
            frmVRO.PastDueViolations = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPPastDueViolations, False)
            frmVRO.MonitoredItems = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPMonitoredItems, False)
            frmVRO.ClosedViolations = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPCloseViolations, False)
        End If

        ' Defaults to LastStatusDate, the form's own default, when no date selection param is saved.
        frmVRO.DateSelectionParameters = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPDateSelectionParameters, Common_Objects.ViewerSettings.DateFromOptions.LastStatusDate)
        frmVRO.AwaitingPrinting = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPAwaitingPrinting, False)

        frmVRO.ShowOnlyViolationEtc = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPShowOnlyVIolationEtc, False)
        ' A missing inspector gives -1, while a missing category or item gives 0.
        frmVRO.InspectorID = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPInspectorID, -1)
        frmVRO.CategoryID = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPCategoryID, 0)
        frmVRO.ItemID = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPItemID, 0)
        frmVRO.ShowNonBoardOK = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ShowNonBoardOK, False)
        frmVRO.IncludePictures = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPIncludePictures, False)
        frmVRO.ShowLatestAction = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPShowLatestAction, False)
        frmVRO.ShowLastStatusChange = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPShowLastStatusChange, False)
        frmVRO.ShowActionPerson = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPShowActionPerson, False)
        frmVRO.ShowRequiredAction = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.VPShowRequiredAction, False)
        frmVRO.IgnoreReportGroupDateRange = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.AllDates, False)
        ' Sort order defaults to Ascending, the form's own default, when not saved.
        frmVRO.SortOrder = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.SortOrder, ViewerSettings.DateSortOption.Asc)

    End Function


    ''' <summary>
    ''' Fills the architectural options form from the child group's saved parameters in the same way
    ''' as the violation version, each with its own default.
    ''' </summary>
    Private Function RetrieveArchitecturalReportParams(ByVal rg As ChildReportGroup, ByRef frmARO As Common_Objects.frmArchitecturalReportOptionsRG)
        frmARO.ShowCalUserEntries = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPShowCalUserEntries, False)
        frmARO.ShowHomeOwnerEntries = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPShowHomeOwnerEntries, False)
        frmARO.ShowNonBoardMemberOkNotes = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPShowNonBoardMemberOkNotes, False)

        ' A missing process ID gives -1, the same fallback the violation options use for the
        ' inspector.
        frmARO.ArchitecturalProcessID = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPArchitecturalProcessID, -1)

        frmARO.FilterByRequestType = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPFilterByRequestType, False)

        ' Status, request type and stage selections are each saved as a single string and
        ' converted back into integer lists by StringToIntList. A missing entry passes "" to it.
        frmARO.PrimarySatuses = Common_Objects.CommonFunctions.StringToIntList(FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPPrimarySatuses, ""))
        frmARO.RequestTypes = Common_Objects.CommonFunctions.StringToIntList(FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPRequestTypes, ""))
        frmARO.Stages = Common_Objects.CommonFunctions.StringToIntList(FindReportParam(rg.ReportParams, ReportParam.ParamTypes.ARPStages, ""))
        ' The default here is CreatedDate (start date), unlike the violation options, which default to
        ' LastStatusDate.
        frmARO.DateFromOption = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.DateFromOption, Common_Objects.ViewerSettings.DateFromOptions.CreatedDate)
        frmARO.IgnoreReportGroupDateRange = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.AllDates, False)
        ' Sort order defaults to Ascending, the same as the violation options.
        frmARO.SortOrder = FindReportParam(rg.ReportParams, ReportParam.ParamTypes.SortOrder, ViewerSettings.DateSortOption.Asc)

    End Function

    Private Sub frmManageReportGroups_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient across the whole client area on every paint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub cmbCoverSheet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCoverSheet.SelectedIndexChanged
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                ' The selected cover sheet entry's ID goes through iNull with 0 as its fallback
                ' argument before it is stored on the group.
                obj.CoverSheetID = iNull(CType(cmbCoverSheet.SelectedItem, SharedObjects.ComboObj).ID, 0, True)
                obj.Changed = True
            End If
        End If
    End Sub

    Private Sub chkPostToWeb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPostToWeb.CheckedChanged
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                obj.PostToWeb = chkPostToWeb.Checked
                obj.Changed = True
            End If
            ' The folder panel follows the checkbox even when no group is selected, but only
            ' outside loading.
            pnlFolder.Enabled = chkPostToWeb.Checked
        End If
    End Sub

    Private Sub chkResale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkResale.CheckedChanged
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                obj.Resale = chkResale.Checked
                obj.Changed = True
            End If
        End If
    End Sub

    Private Sub btnFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFolder.Click
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                ' The dialog opens on the group's current folder and dynamic-folder settings, so
                ' cancelling leaves them unchanged.
                Dim f As New Common_Objects.frmSelectClientWebDocumentFolder(mClientID, obj.WebCategoryID, True)
                f.UseDynamicFolder = obj.UseDynamicFolder
                f.DynamicFolderFormat = obj.DynamicFolderFormat
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    obj.WebCategoryID = f.WebCategoryID
                    obj.UseDynamicFolder = f.UseDynamicFolder
                    ' When dynamic folders are turned off, the format is cleared so that an old
                    ' format is not kept on the group.
                    If obj.UseDynamicFolder = True Then
                        obj.DynamicFolderFormat = f.DynamicFolderFormat
                    Else
                        obj.DynamicFolderFormat = ""
                    End If
                    obj.Changed = True
                    ' Shows the folder name, plus " > " and the format only when the dynamic
                    ' folder is on and has a format. For example, folder "Reports" with format "X"
                    ' shows "Reports > X", and with dynamic off it shows just "Reports".
                    txtFolder.Text = GetWebDocFolder(obj.WebCategoryID) & IIf(obj.UseDynamicFolder = True And obj.DynamicFolderFormat <> "", " > " & obj.DynamicFolderFormat, "")
                End If
                ' The dialog is disposed after either OK or Cancel.
                f.Dispose()
            End If
        End If
    End Sub

    Private Sub chkSendEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSendEmail.CheckedChanged
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                obj.SendEmail = chkSendEmail.Checked
                obj.Changed = True
            End If
            ' Panel4 is enabled or disabled to follow the email checkbox, in the same way as the
            ' folder panel.
            Panel4.Enabled = chkSendEmail.Checked
        End If
    End Sub

    Private Sub btnEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                Dim f As New Common_Objects.frmSelectClientContactEmails(mClientID, obj.EmailAddresses)
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The addresses are stored before the checkbox may be cleared. Unchecking it
                    ' raises chkSendEmail_CheckedChanged, which sets SendEmail to False and
                    ' disables Panel4.
                    obj.EmailAddresses = f.EmailAddresses
                    txtEmailAddresses.Text = obj.EmailAddresses
                    If txtEmailAddresses.Text.Trim = "" Then
                        chkSendEmail.Checked = False
                    End If
                    obj.Changed = True
                End If
                f.Dispose()
            End If
        End If
    End Sub

    Private Sub pbHelpPostToWeb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHelpPostToWeb.Click
        ' Both help icons pass the clicked picture box itself to GetNaviToolTip.
        GetNaviToolTip(sender)
    End Sub

    Private Sub pbHelpSendEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbHelpSendEmail.Click
        GetNaviToolTip(sender)
    End Sub

    Private Sub cmSelected_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmSelected.Opening
        ' Stops the context menu from opening when no report row is selected, so its items always
        ' have a row to work on.
        If dgSelectedReports.SelectedRows.Count <= 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Only the first selected row is used. Each row's Tag holds a ReportComboObj whose own Tag is
    ''' the ChildReportGroup being renamed.
    ''' </summary>
    Private Sub cmSelectedChangeDisplayName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmSelectedChangeDisplayName.Click
        If dgSelectedReports.SelectedRows.Count > 0 Then
            Dim strDefault As String = ""
            Dim dr As DataGridViewRow = dgSelectedReports.SelectedRows(0)
            If dr.Tag IsNot Nothing Then
                Dim rco As ReportComboObj = CType(dr.Tag, ReportComboObj)
                If rco.Tag IsNot Nothing Then
                    Dim rg As ChildReportGroup = CType(rco.Tag, ChildReportGroup)
                    ' An empty DisplayName means the report shows its Text, so the dialog starts
                    ' from whichever name is currently shown.
                    If rg.DisplayName = "" Then
                        strDefault = rg.Text
                    Else
                        strDefault = rg.DisplayName
                    End If
                    Dim frm As New frmChangeDisplayName(strDefault)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The new name is kept only if it differs from the current one and is
                        ' neither "" nor a single space. The grid cell and the parent group's
                        ' Changed flag are updated with it.
                        If frm.CurrentDisplayName <> frm.NewDisplayName AndAlso frm.NewDisplayName <> "" And frm.NewDisplayName <> " " Then
                            rg.DisplayName = frm.NewDisplayName
                            dr.Cells("colReport").Value = rg.DisplayName
                            CType(Me.cmbGroups.SelectedItem, ReportGroup).Changed = True
                        End If
                    End If
                    frm.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing DisplayName makes the report fall back to its Text, which is written straight into
    ''' the grid cell to match.
    ''' </summary>
    Private Sub cmSelectedResetDisplayName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmSelectedResetDisplayName.Click
        If dgSelectedReports.SelectedRows.Count > 0 Then
            If dgSelectedReports.SelectedRows.Count > 0 Then
                Dim dr As DataGridViewRow = dgSelectedReports.SelectedRows(0)
                If dr.Tag IsNot Nothing Then
                    Dim rco As ReportComboObj = CType(dr.Tag, ReportComboObj)
                    If rco.Tag IsNot Nothing Then
                        Dim rg As ChildReportGroup = CType(rco.Tag, ChildReportGroup)
                        rg.DisplayName = ""
                        dr.Cells("colReport").Value = rg.Text
                        ' The rename is stored on the child group, but the Changed flag is set on
                        ' the parent ReportGroup selected in cmbGroups.
                        CType(Me.cmbGroups.SelectedItem, ReportGroup).Changed = True
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dgSelectedReports_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgSelectedReports.CellMouseDown
        ' Makes the clicked cell current on any mouse button, so a right-click moves to the row
        ' under the pointer before cmSelected opens. A RowIndex of -1 is the header row and is
        ' ignored.
        If e.RowIndex > -1 Then
            dgSelectedReports.CurrentCell = dgSelectedReports(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    Private Sub chkOverwriteReport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverwriteReport.CheckedChanged
        If bIsLoading = False Then
            If Not cmbGroups.SelectedItem Is Nothing Then
                Dim obj As ReportGroup = CType(cmbGroups.SelectedItem, ReportGroup)
                obj.OverwriteReport = chkOverwriteReport.Checked
                obj.Changed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the value of the first entry whose type matches, so any later duplicates are
    ''' ignored. An empty list, or one with no match, returns defaultValue unchanged. Looping over a
    ''' list that is Nothing raises a NullReferenceException.
    ''' </summary>
    Private Function FindReportParam(ByVal reportParams As ArrayList, ByVal type As ReportParam.ParamTypes, ByVal defaultValue As Object) As Object
        For Each obj As ReportParam In reportParams
            If obj.ParamType = type Then
                Return obj.ParamValue
            End If
        Next

        Return defaultValue
    End Function
End Class
