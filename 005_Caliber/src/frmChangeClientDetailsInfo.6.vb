' Event handlers for a client-details form: they keep dependent controls enabled in step with
' their checkboxes and radio buttons, switch date-range unit names between singular and plural,
' reset a selected architectural process to master settings through a stored procedure, and copy
' global email settings into the form. The handlers share form state such as bIsLoading,
' gblSettings and mOnViolationCloseTemplateId. The unit-name handlers do nothing while bIsLoading
' is True, so loading code can set counts without the combo items being rewritten.
Imports Hydra.WebApiWrapper
Imports DevExpress.Utils.Extensions
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports AlmeVo.Enums
Imports ArcClasses
Imports Common_Objects
Imports ToolTips

Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checking enables the count and unit and seeds them with 1 and the first unit. Unchecking
    ''' disables both, sets the count to 0 and clears the unit with SelectedIndex -1. A change to
    ''' nudM.Value raises nudM_ValueChanged, which renames the units outside loading.
    ''' </summary>
    Private Sub chkMDateLimit_CheckedChanged(sender As Object, e As EventArgs) Handles chkMDateLimit.CheckedChanged
        If chkMDateLimit.Checked = True Then
            nudM.Enabled = True
            cboMDateRanges.Enabled = True
            nudM.Value = 1
            cboMDateRanges.SelectedIndex = 0
        Else
            nudM.Enabled = False
            cboMDateRanges.Enabled = False
            nudM.Value = 0
            cboMDateRanges.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The delete-recordings option is enabled only when recordings are allowed and the no-download
    ''' radio is checked. rNoRecDownload_CheckedChanged applies the same rule from the radio's side.
    ''' </summary>
    Private Sub chkAllowRecs_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowRecs.CheckedChanged
        If chkAllowRecs.Checked = True Then
            rNoRecDownload.Enabled = True
            rRecDownload.Enabled = True
            chkDeleteRec.Enabled = rNoRecDownload.Checked
        Else
            rNoRecDownload.Enabled = False
            rRecDownload.Enabled = False
            chkDeleteRec.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Items are renamed in place by index, so the selected entry stays selected. The code assumes
    ''' at least four items once the list is filled, and the count check skips the renaming before
    ''' the combo is populated. For example, a value of 1 gives "Week" and a value of 2 gives
    ''' "Weeks"; 0 also gives the plural.
    ''' </summary>
    Private Sub nudPic_ValueChanged(sender As Object, e As EventArgs) Handles nudPic.ValueChanged
        If bIsLoading = True Then Exit Sub

        If cboPicDateRanges.Items.Count = 0 Then Exit Sub

        If nudPic.Value = 1 Then
            cboPicDateRanges.Items(0) = "Day"
            cboPicDateRanges.Items(1) = "Week"
            cboPicDateRanges.Items(2) = "Month"
            cboPicDateRanges.Items(3) = "Year"
        Else
            cboPicDateRanges.Items(0) = "Days"
            cboPicDateRanges.Items(1) = "Weeks"
            cboPicDateRanges.Items(2) = "Months"
            cboPicDateRanges.Items(3) = "Years"
        End If
    End Sub

    ''' <summary>
    ''' Same singular/plural renaming as nudPic_ValueChanged, applied to cboRecDateRanges.
    ''' </summary>
    Private Sub nudRec_ValueChanged(sender As Object, e As EventArgs) Handles nudRec.ValueChanged
        If bIsLoading = True Then Exit Sub

        If cboRecDateRanges.Items.Count = 0 Then Exit Sub

        If nudRec.Value = 1 Then
            cboRecDateRanges.Items(0) = "Day"
            cboRecDateRanges.Items(1) = "Week"
            cboRecDateRanges.Items(2) = "Month"
            cboRecDateRanges.Items(3) = "Year"
        Else
            cboRecDateRanges.Items(0) = "Days"
            cboRecDateRanges.Items(1) = "Weeks"
            cboRecDateRanges.Items(2) = "Months"
            cboRecDateRanges.Items(3) = "Years"
        End If
    End Sub

    ''' <summary>
    ''' Same singular/plural renaming as nudPic_ValueChanged, applied to cboVDateRanges.
    ''' </summary>
    Private Sub nudV_ValueChanged(sender As Object, e As EventArgs) Handles nudV.ValueChanged
        If bIsLoading = True Then Exit Sub

        If cboVDateRanges.Items.Count = 0 Then Exit Sub

        If nudV.Value = 1 Then
            cboVDateRanges.Items(0) = "Day"
            cboVDateRanges.Items(1) = "Week"
            cboVDateRanges.Items(2) = "Month"
            cboVDateRanges.Items(3) = "Year"
        Else
            cboVDateRanges.Items(0) = "Days"
            cboVDateRanges.Items(1) = "Weeks"
            cboVDateRanges.Items(2) = "Months"
            cboVDateRanges.Items(3) = "Years"
        End If
    End Sub

    ''' <summary>
    ''' Same singular/plural renaming as nudPic_ValueChanged, applied to cboMDateRanges.
    ''' </summary>
    Private Sub nudM_ValueChanged(sender As Object, e As EventArgs) Handles nudM.ValueChanged
        If bIsLoading = True Then Exit Sub

        If cboMDateRanges.Items.Count = 0 Then Exit Sub

        If nudM.Value = 1 Then
            cboMDateRanges.Items(0) = "Day"
            cboMDateRanges.Items(1) = "Week"
            cboMDateRanges.Items(2) = "Month"
            cboMDateRanges.Items(3) = "Year"
        Else
            cboMDateRanges.Items(0) = "Days"
            cboMDateRanges.Items(1) = "Weeks"
            cboMDateRanges.Items(2) = "Months"
            cboMDateRanges.Items(3) = "Years"
        End If
    End Sub

    ''' <summary>
    ''' Deleting pictures can be chosen only with the no-download option. Leaving that option also
    ''' unchecks the delete box, so a disabled box cannot keep a hidden True value.
    ''' </summary>
    Private Sub rNoPicDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rNoPicDownload.CheckedChanged
        chkDeletePic.Enabled = rNoPicDownload.Checked
        If rNoPicDownload.Checked = False Then chkDeletePic.Checked = False
    End Sub

    ''' <summary>
    ''' Same rule as rNoPicDownload_CheckedChanged, applied to recordings.
    ''' </summary>
    Private Sub rNoRecDownload_CheckedChanged(sender As Object, e As EventArgs) Handles rNoRecDownload.CheckedChanged
        chkDeleteRec.Enabled = rNoRecDownload.Checked
        If rNoRecDownload.Checked = False Then chkDeleteRec.Checked = False
    End Sub

    ''' <summary>
    ''' With no row selected, nothing happens. Otherwise the user confirms, the stored procedure
    ''' runs, and the process grid is rebuilt.
    ''' </summary>
    Private Sub btnResetClientOverridesForArcProcess_Click(sender As Object, e As EventArgs) Handles btnResetClientOverridesForArcProcess.Click
        Dim sMessage As String = ""
        Try
            If dgArchProcesses.SelectedRows.Count <= 0 Then
                Exit Sub
            End If

            ' The first selected row's Tag holds the ClientArchitectural that supplies both IDs.
            Dim CA As ClientArchitectural = dgArchProcesses.SelectedRows(0).Tag
            Dim iArchitecturalProcessID As Integer = CA.ArchitecturalProcessID
            Dim iClientID As Integer = CA.ArcProcess.ClientID

            ' A ClientID of 0 means the process has no client-specific override, so there is
            ' nothing to reset.
            If (iClientID = 0) Then
                sMessage = "No client override present for the selected process."
                XtraMessageBox.Show(sMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Answering No leaves the settings unchanged.
            If MsgBox("Are you sure you want to reset this process for this client back to the master settings?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = vbNo Then
                Exit Sub
            End If

            ' The parameters carry the client, the process and the current user's RefID, in that
            ' order.
            Dim OleDbParameters() As System.Data.OleDb.OleDbParameter = _
            {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID"),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iArchitecturalProcessID, "@ProcessID"),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID")
            }
            Dim strStoredProcedureName = "[ARC_ResetClientProcessToMasterSettings]"
            ' When ExecuteSP returns False, it places the error text in sMessage, which is shown
            ' to the user.
            If Not Globals.DT.ExecuteSP(strStoredProcedureName, OleDbParameters, sMessage) Then
                XtraMessageBox.Show(sMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The grid is cleared before reloading so that it shows the process rows as they now
            ' stand.
            dgArchProcesses.ClearDG()
            Me.LoadArchitecturalProcesses()
            XtraMessageBox.Show("Architechtural Process Reset to Master Settings", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            sMessage = ex.ToString()
            XtraMessageBox.Show(sMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cbPortalViolationsViewable_CheckedChanged(sender As Object, e As EventArgs) Handles cbPortalViolationsViewable.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shows the help tooltip for the clicked picture, passed as sender.
    ''' </summary>
    Private Sub pbHelpPrintLetters_Click(sender As System.Object, e As System.EventArgs) Handles pbHelpPrintLetters.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' Redraws the panel on each scroll so its contents repaint at the new position.
    ''' </summary>
    Private Sub pnlCFs_Scroll(sender As Object, e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlCFs.Scroll
        pnlCFs.Refresh()
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' The decision uses the page being switched to, so the help icon shows only while the "tpArch"
    ''' tab is active.
    ''' </summary>
    Private Sub TabControl1_SelectedPageChanging(sender As Object, e As DevExpress.XtraTab.TabPageChangingEventArgs) Handles TabControl1.SelectedPageChanging
        If e.Page.Name = "tpArch" Then
            pbHelp.Visible = True
        Else
            pbHelp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The template list is filled only when the option is turned on, using case-usage templates
    ''' and the stored on-close template id. Unchecking leaves the items in place but disables the
    ''' combo.
    ''' </summary>
    Private Sub chkSendLetterOnViolationClose_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendLetterOnViolationClose.CheckedChanged
        If chkSendLetterOnViolationClose.Checked = True Then
            FillTemplateCombo(cboViolationOnCloseTemplate, (TemplateUsageTypes.[Case]), mOnViolationCloseTemplateId)
        End If

        cboViolationOnCloseTemplate.Enabled = chkSendLetterOnViolationClose.Checked
    End Sub

    ''' <summary>
    ''' Setting the checkboxes raises their CheckedChanged handlers, which enable or disable
    ''' pnlEmail and txtEmail to match. Sub-options and the address are cleared whenever the global
    ''' settings turn them off, so values left over from earlier edits do not remain.
    ''' </summary>
    Private Sub btnUseGlobalEmailSettings_Click(sender As Object, e As EventArgs) Handles btnUseGlobalEmailSettings.Click
        With gblSettings
            chkSendEmail.Checked = .SendEmail

            If .SendEmail = True Then
                chkEmailManager.Checked = .EmailManager
                chkEmailOther.Checked = .EmailOther

                If .EmailOther = True Then
                    txtEmail.Text = .Email
                Else
                    txtEmail.Text = ""
                End If

            Else
                chkEmailManager.Checked = False
                chkEmailOther.Checked = False
                txtEmail.Text = ""
            End If

        End With
    End Sub

    ''' <summary>
    ''' The whole email panel follows the send-email checkbox.
    ''' </summary>
    Private Sub chkSendEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendEmail.CheckedChanged
        pnlEmail.Enabled = chkSendEmail.Checked
    End Sub

    ''' <summary>
    ''' The address box is editable only when the email-other option is checked.
    ''' </summary>
    Private Sub chkEmailOther_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmailOther.CheckedChanged
        txtEmail.Enabled = chkEmailOther.Checked
    End Sub
End Class
