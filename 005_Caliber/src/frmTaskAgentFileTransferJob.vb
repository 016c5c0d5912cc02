' Edits the file-transfer settings of a task agent job's first configuration, building on
' frmTaskAgentJob. On load it fills two lookups, creates the file-transfer config if the job has
' none, and binds the editors to its properties so each edit goes straight into the job. The
' chosen output type decides which of the encryption lookup and the SSH key button is enabled. The
' key button stores the path of an existing file. Host and user name are checked both when those
' editors are left and through IsTaskValid.
Imports DevExpress.XtraEditors
Imports AlmeVo.Enums

Public Class frmTaskAgentFileTransferJob : Inherits frmTaskAgentJob

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Public Sub New(ByVal taskAgentClient As TaskAgent.TaskAgentClient, ByVal scheduledJobId As Integer, _
                  ByVal jobType As TaskAgentJobType, ByVal enableClientControls As Boolean)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, enableClientControls)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmTaskAgentFileTransferJob_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' lueOutputType_EditValueChanged casts the selected key to ScheduleItemOutputTypes, so
        ' these keys must match that enum's Sftp and FTPS values.
        Dim outputTypeDS As New Dictionary(Of Integer, String) From {
            {1, "SFTP over SSH"},
            {2, "(FTPS) FTP over TLS with SSL"}
        }
        Dim encryptMethodDS As New Dictionary(Of Integer, String) From {
            {0, "None"},
            {1, "Require explicit FTP over TLS"},
            {2, "Require implicit FTP over TLS"}
        }

        Me.lueOutputType.Properties.DataSource = outputTypeDS
        ' Setting the row count to the item count shows every option without scrolling.
        Me.lueOutputType.Properties.DropDownRows = outputTypeDS.Count

        Me.lueFtpEncryptionType.Properties.DataSource = encryptMethodDS
        Me.lueFtpEncryptionType.Properties.DropDownRows = encryptMethodDS.Count
        ' The bindings below all target this object, so it must exist before any of them is added.
        If Job.JobConfigurations(0).FileTransfer Is Nothing Then
            Job.JobConfigurations(0).FileTransfer = New TaskAgent.Models.FileTransferConfig()
        End If
        ' OnPropertyChanged writes each keystroke into the config at once, not only when the
        ' editor loses focus.
        Me.txtUsername.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "UserName", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.txtPassword.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "Password", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.txtDirectory.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "ServerDirectory", True, DataSourceUpdateMode.OnPropertyChanged))
        ' A job without a host shows "", what the host name editor holds from its Designer on: Mono's binding shows a null
        ' Url as DBNull, a change, which it then sends back into the Url (a String) as DBNull.
        Me.txtHostName.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "Url", True, DataSourceUpdateMode.OnPropertyChanged, String.Empty))
        Me.txtPort.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "Port", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.lueOutputType.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "FileOutputTypeId", True, DataSourceUpdateMode.OnPropertyChanged))
        Me.lueFtpEncryptionType.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "EncryptionId", True, DataSourceUpdateMode.OnPropertyChanged))

        If (Not String.IsNullOrEmpty(Job.JobConfigurations(0).FileTransfer.SshFilePath)) Then
            Me.lblSshFileExists.Visible = True
            ' The tooltip shows only the file name, not the full path.
            Me.lblSshFileExists.ToolTip = IO.Path.GetFileName(Job.JobConfigurations(0).FileTransfer.SshFilePath)
        End If
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        MyBase.btnSave_Click(sender, e)
    End Sub

    Protected Overrides Function IsTaskValid() As Boolean
        ' Marking both editors modified makes DoValidate run their checks even when the user never
        ' touched them.
        Me.txtHostName.IsModified = True
        Me.txtUsername.IsModified = True
        ' A non-short-circuit And calls every DoValidate, so both editors show their error text at
        ' once instead of stopping at the first failure.
        Return MyBase.IsTaskValid And
            Me.txtHostName.DoValidate() And
            Me.txtUsername.DoValidate()
    End Function

    Private Sub lueOutputType_EditValueChanged(sender As Object, e As EventArgs) Handles lueOutputType.EditValueChanged
        Dim mode As ScheduleItemOutputTypes = CType(TryCast(sender, DevExpress.XtraEditors.LookUpEdit).EditValue, ScheduleItemOutputTypes)
        ' At most one of the two controls is on; a value matching neither member turns both off.
        Me.lueFtpEncryptionType.Enabled = (mode = ScheduleItemOutputTypes.FTPS)
        Me.btnSshKeyFile.Enabled = (mode = ScheduleItemOutputTypes.Sftp)
    End Sub
    Private Sub btnSshKeyFile_Click(sender As Object, e As EventArgs) Handles btnSshKeyFile.Click
        Dim frmKeyFile As New Common_Objects.frmSSHKeyFile(True, "")
        If (frmKeyFile.ShowDialog = Windows.Forms.DialogResult.OK) Then
            ' Returning here leaves the stored path and the label unchanged.
            If (frmKeyFile.EncryptionKeyFilePath Is Nothing) Then
                XtraMessageBox.Show($"SSH key file not selected", "Invalid SSH File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim keyFileName As String = frmKeyFile.EncryptionKeyFilePath.ToString()
            ' The file must exist at the time it is picked; only the path is stored, not the
            ' file's contents.
            If (Not IO.File.Exists(keyFileName)) Then
                XtraMessageBox.Show($"The specified key file ({keyFileName}) does not exist.", "Invalid SSH File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' The job flag and the path are only set after both checks pass.
            Job.SaveFormFile = True
            Job.JobConfigurations(0).FileTransfer.SshFilePath = keyFileName
            Me.lblSshFileExists.Visible = True
            Me.lblSshFileExists.ToolTip = IO.Path.GetFileName(Job.JobConfigurations(0).FileTransfer.SshFilePath)
        End If
    End Sub

    Private Sub TextEdit_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtHostName.Validating, txtUsername.Validating, txtPassword.Validating
        Dim txt As TextEdit = TryCast(sender, TextEdit)
        If (txt Is Nothing) Then
            ' A sender that is not a TextEdit cancels validation.
            e.Cancel = True
            Exit Sub
        End If
        ' The checks run only when both the SFTP group and the password box are visible; otherwise
        ' any value passes.
        If (Not (Me.grpboxSftpConfiguration.Visible = False Or Me.txtPassword.Visible = False)) Then
            Dim fieldName As String = "This value"
            If (txt.Tag IsNot Nothing) Then
                fieldName = txt.Tag.ToString()
            End If
            ' The error text is set before the checks so any failing check leaves it on the
            ' editor; it is cleared only when all of them pass.
            txt.ErrorText = $"{fieldName} is required."
            If (txt.EditValue Is Nothing) Then
                e.Cancel = True
                Exit Sub
            End If
            If (IsDBNull(txt.EditValue)) Then
                e.Cancel = True
                Exit Sub
            End If
            ' This catches an empty string, but a value of "  " still passes.
            If (String.IsNullOrEmpty(txt.EditValue)) Then
                e.Cancel = True
                Exit Sub
            End If
            txt.ErrorText = ""
        End If
    End Sub


End Class
