''' <summary>
''' Shows the Alerts email setting used to send miscellaneous letters as email attachments, and can
''' save edits to it. The constructor stores a manager name and a template name. Load fetches the
''' local email object and fills the controls from its first Alerts setting; if there is none, the
''' user is warned and the dialog is cancelled. Continue can write the controls back into that
''' setting, or into a new Alerts setting, before saving. The two address checkboxes exclude each
''' other, and while either is ticked they drive and lock the From box.
''' </summary>
Public Class frmEmailSettingsForMiscLetters
    Private ManagerName As String = ""
    Private TemplateName As String = ""
    ''' <summary>
    ''' Assigned in Load and reused by Continue, so Load must run before any button click.
    ''' </summary>
    Private curEmail As EmailFactory.Email
    ''' <summary>
    ''' Stays Nothing when no Alerts setting exists, which is how the check after the loop detects
    ''' that case.
    ''' </summary>
    Private curSetting As EmailFactory.Email.Setting
#Region " Windows Form Designer generated code "

    Public Sub New(ByVal mgrName As String, ByVal tName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = SharedObjects.Globals.Favicon
        ' Copied into txtFrom when the manager checkbox is ticked.
        ManagerName = mgrName
        TemplateName = tName
    End Sub

#End Region
#Region " Form Handling "
    Private Sub frmEmailSettingsForMiscLetters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        curEmail = Globals.LocalEmailSetting()
        LoadLocalAlertEmailSettings()
    End Sub

    Private Sub frmEmailSettingsForMiscLetters_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
#End Region
#Region " Methods "
    Private Sub LoadLocalAlertEmailSettings()
        ' If several Alerts settings exist, the first one is shown and kept in curSetting.
        For Each aSetting As EmailFactory.Email.Setting In curEmail.Settings
            If aSetting.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alerts Then
                curSetting = aSetting
                ' Ticking either checkbox below fires its CheckedChanged handler, which overwrites
                ' and disables this From text. If both stored flags are true, setting the second
                ' one unticks the manager box again.
                txtFrom.Text = aSetting.FromAddress
                chkManagerEmail.Checked = aSetting.UseManagerEmailAddress
                chkUseUserEmail.Checked = aSetting.UseUsersEmailAddress
                txtDisplay.Text = aSetting.FromDisplayName
                txtReplyTo.Text = aSetting.ReplyToAddress
                txtCC.Text = aSetting.CCAddresses
                chkReturnReceipt.Checked = aSetting.ReturnReceipt
                txtSubject.Text = aSetting.Subject
                txtBody.Text = aSetting.Body
                Exit For
            End If
        Next
        ' Filled even when no setting is found. For example, a template named "Welcome" gives
        ' "Welcome.pdf".
        txtAttachmentName.Text = TemplateName & ".pdf"

        If curSetting Is Nothing Then
            MsgBox("You do not have your Local Email settings configured.  You must do this before you can send miscellaneous letters as attachments via email.", MsgBoxStyle.Exclamation, "Local Email Settings Not Configured")
            ' For a form shown with ShowDialog, this closes it with Cancel before the user can
            ' edit.
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub
#End Region
#Region " Control Handling "
    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' Answering No skips saving, but the dialog still closes with OK below.
        If MsgBox("Do you wish to save these email settings for future use?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Settings") = MsgBoxResult.Yes Then
            Dim aSetting As EmailFactory.Email.Setting = Nothing
            For Each item As EmailFactory.Email.Setting In curEmail.Settings
                If item.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alerts Then
                    aSetting = item
                    Exit For
                End If
            Next
            ' The existing setting object inside curEmail.Settings is edited in place.
            If Not aSetting Is Nothing Then
                aSetting.Body = txtBody.Text
                aSetting.CCAddresses = txtCC.Text
                aSetting.FromDisplayName = txtDisplay.Text
                aSetting.FromAddress = txtFrom.Text
                aSetting.ReplyToAddress = txtReplyTo.Text
                aSetting.Subject = txtSubject.Text
                aSetting.ReturnReceipt = chkReturnReceipt.Checked
                aSetting.UseUsersEmailAddress = chkUseUserEmail.Checked
                aSetting.UseManagerEmailAddress = chkManagerEmail.Checked
            Else
                Dim newSetting As New EmailFactory.Email.Setting
                newSetting.Body = txtBody.Text
                newSetting.CCAddresses = txtCC.Text
                newSetting.FromDisplayName = txtDisplay.Text
                newSetting.FromAddress = txtFrom.Text
                newSetting.ReplyToAddress = txtReplyTo.Text
                newSetting.Subject = txtSubject.Text
                newSetting.ReturnReceipt = chkReturnReceipt.Checked
                newSetting.UseUsersEmailAddress = chkUseUserEmail.Checked
                newSetting.UseManagerEmailAddress = chkManagerEmail.Checked
                ' The Type must be Alerts so the search in LoadLocalAlertEmailSettings finds this
                ' setting next time.
                newSetting.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alerts
                curEmail.Settings.Add(newSetting)
            End If
            ' Called once after either branch, so both an edit and an addition go through the same
            ' save.
            curEmail.Save()
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub chkUseUserEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseUserEmail.CheckedChanged
        ' From is editable only when neither box is ticked.
        txtFrom.Enabled = Not (chkUseUserEmail.Checked Or chkManagerEmail.Checked)
        If chkUseUserEmail.Checked Then
            ' Unticking the manager box fires its handler, which recalculates Enabled and leaves
            ' txtFrom alone because that box is now unticked. The user's address is then written
            ' here.
            chkManagerEmail.Checked = False
            txtFrom.Text = Functions.GetEmailAddressFromUserID(SharedObjects.Globals.gUsr.RefID)
        End If
    End Sub

    Private Sub chkManagerEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkManagerEmail.CheckedChanged
        txtFrom.Enabled = Not (chkUseUserEmail.Checked Or chkManagerEmail.Checked)
        If chkManagerEmail.Checked Then
            ' This nested change runs the user handler, which keeps From disabled because the
            ' manager box is ticked.
            chkUseUserEmail.Checked = False
            txtFrom.Text = ManagerName
        End If
    End Sub
#End Region
End Class
