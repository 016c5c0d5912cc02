' Collects delivery choices (print, email with recipients, attach, extra attachment files, ledger
' with a lookback value, view/edit) and keeps them between sessions in a binary file in the user
' settings folder. On load, the last saved EDSetting is deserialized into the controls. Deliver
' writes the controls back into a new EDSetting and closes the dialog with OK. The CheckedChanged
' handlers keep dependent controls enabled or visible in step with their checkboxes.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmEDDeliveryOptions

    ''' <summary>
    ''' Built once per form instance, so the settings path is fixed when the form is created.
    ''' </summary>
    Private mSettingsFile As String = Globals.gUserSettingsPath & "\eddel.bin"

    Private Sub frmEDDeliveryOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub chkEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmail.CheckedChanged
        ' chkEmail also triggers chkPrint_CheckedChanged, so one change updates both the email
        ' controls and the Deliver button.
        txtRecipients.Enabled = chkEmail.Checked
        btnEmailSettings.Enabled = chkEmail.Checked
        lstOtherAttachments.Enabled = chkEmail.Checked
    End Sub

    Private Sub btnDeliver_Click(sender As Object, e As EventArgs) Handles btnDeliver.Click
        ' This check is reached only when Attach is checked and neither Print nor Email is
        ' checked; any other combination saves directly.
        If chkPrint.Checked = False And chkEmail.Checked = False And chkAttach.Checked = True Then
            MsgBox("You must select Print or Email (or both).  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Exit Sub
        End If
        SaveSettings()
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnEmailSettings_Click(sender As Object, e As EventArgs) Handles btnEmailSettings.Click
        Dim cp As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        ' The cp connection parameters decide which email settings form opens; only the older form
        ' is preselected to the EscrowDocuments type.
        If EmailLibrary.Email.IsEmailBeta(cp) Then
            Dim form As New EmailFormsLibrary.Forms.frmEmailSettings(cp, False, True, EmailLibrary.Email.EmailSettingTypes.EscrowDocuments)
            form.ShowDialog()
        Else
            Dim form As New frmEmailSettings(False)
            form.LoadForm()
            form.cboTypes.SelectedItem = "EscrowDocuments"
            form.ShowDialog()
        End If

    End Sub

    Private Sub LoadSettings()
        If File.Exists(mSettingsFile) Then
            Dim fs As New FileStream(mSettingsFile, FileMode.Open)
            Dim formatter As New BinaryFormatter

            Try
                ' Setting Checked here raises the CheckedChanged handlers when the value changes,
                ' so enabled and visible states follow the loaded values.
                Dim setting As EDSetting = formatter.Deserialize(fs)
                fs.Close()
                fs.Dispose()
                fs = Nothing
                If setting IsNot Nothing Then
                    With setting
                        chkPrint.Checked = .Print
                        chkEmail.Checked = .Email
                        ' Recipients are restored only when email was on, matching SaveSettings,
                        ' which stores them only in that case.
                        If .Email Then txtRecipients.Text = .EmailRecipients
                        chkAttach.Checked = .Attach
                        lstOtherAttachments.Items.Clear()
                        For Each a In .OtherAttachments
                            lstOtherAttachments.Items.Add(a)
                        Next
                        chkLedger.Checked = .Ledger
                        nudLookback.Value = .Lookback
                        chkViewEdit.Checked = .ViewEdit
                    End With
                End If
            Catch ex As Exception
                ' fs is Nothing here if the failure came after the stream was already closed.
                If fs IsNot Nothing Then fs.Dispose()
            End Try

        End If
    End Sub

    Private Sub SaveSettings()
        ' FileMode.Create overwrites any earlier settings file.
        Dim fs As New FileStream(mSettingsFile, FileMode.Create)
        Dim formatter As New BinaryFormatter

        Dim setting As New EDSetting
        With setting
            .Print = chkPrint.Checked
            .Email = chkEmail.Checked
            If .Email Then .EmailRecipients = txtRecipients.Text
            .Attach = chkAttach.Checked
            ' This relies on a new EDSetting already holding an OtherAttachments collection.
            .OtherAttachments.Clear()
            For Each li In lstOtherAttachments.Items
                .OtherAttachments.Add(li)
            Next
            .Ledger = chkLedger.Checked
            .Lookback = nudLookback.Value
            .ViewEdit = chkViewEdit.Checked
        End With

        formatter.Serialize(fs, setting)

        fs.Close()
        fs.Dispose()
        fs = Nothing
    End Sub

    Private Sub chkPrint_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrint.CheckedChanged, chkEmail.CheckedChanged
        ' Deliver is enabled whenever Print or Email is checked, whatever the state of Attach.
        btnDeliver.Enabled = chkPrint.Checked Or chkEmail.Checked
    End Sub

    Private Sub frmEDDeliveryOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        If ofd.ShowDialog = DialogResult.OK Then
            ' Every file picked is appended, and paths already in the list are not skipped.
            For Each f In ofd.FileNames
                lstOtherAttachments.Items.Add(f)
            Next
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        If lstOtherAttachments.SelectedItem IsNot Nothing Then
            If MsgBox("Are you sure you want to remove this attachment?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then
                lstOtherAttachments.Items.Remove(lstOtherAttachments.SelectedItem)
            End If
        End If
    End Sub

    Private Sub chkLedger_CheckedChanged(sender As Object, e As EventArgs) Handles chkLedger.CheckedChanged
        ' Hiding the panel leaves nudLookback's value unchanged, and it is still saved.
        pnlLookback.Visible = chkLedger.Checked
    End Sub
End Class
