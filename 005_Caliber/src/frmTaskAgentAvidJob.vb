''' <summary>
''' Form for editing an Avid-type scheduled task-agent job, adding a username and password to the
''' base job form. Loading a job runs the base load, disables the client lookup, then fills both
''' fields from stored settings. Saving requires both fields to be non-blank and the task to be
''' valid, runs the base save, then stores the username as typed and the password as Base64 of its
''' UTF-8 bytes, which the load path decodes back.
''' </summary>
Public Class frmTaskAgentAvidJob

    Private Const AVID_USERNAME_SETTING_NAME As String = "AvidUsername"
    Private Const AVID_PASSWORD_SETTING_NAME As String = "AvidPassword"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(taskAgentClient As TaskAgent.TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)

        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#Region " Initialization "

    Private Sub UnableClientSelection()
        lueAllClients.Enabled = False
    End Sub
#End Region

#Region " Form Events "
    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' Blank credentials stop the save here, before IsTaskValid or the base save run.
        If String.IsNullOrWhiteSpace(txtUsername.Text) OrElse String.IsNullOrWhiteSpace(txtPassword.Text) Then
            MessageBox.Show("You must insert the username and password.", "Invalid parameters", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If


        If IsTaskValid() Then
            MyBase.btnSave_Click(sender, e)
            DT.SetSetting(AVID_USERNAME_SETTING_NAME, txtUsername.Text)
            ' The load method reverses exactly this encoding, so both must change together; for
            ' example "ab" is stored as "YWI=".
            DT.SetSetting(AVID_PASSWORD_SETTING_NAME, Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(txtPassword.Text)))
        End If
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Loads the Scheduled Job's information to the UI.
    ''' </summary>
    ''' <param name="id"></param>
    Protected Overrides Sub LoadScheduledJobUI(id As Integer)
        MyBase.LoadScheduledJobUI(id)
        ' Called after the base load has filled the form, so the client lookup ends up disabled.
        UnableClientSelection()
        Dim errMsg = String.Empty
        Dim usernameEncrypted = String.Empty
        Dim passwordEncrypted = String.Empty

        DT.GetSettingValue(AVID_USERNAME_SETTING_NAME, usernameEncrypted, errMsg)
        ' If the lookup reports an error, the field keeps its current text rather than being
        ' cleared.
        If errMsg = String.Empty Then
            txtUsername.Text = usernameEncrypted
        End If

        ' Reset so that an error from the username lookup is not read as a password lookup
        ' failure.
        errMsg = String.Empty
        DT.GetSettingValue(AVID_PASSWORD_SETTING_NAME, passwordEncrypted, errMsg)
        If errMsg = String.Empty Then
            ' A stored value that is not valid Base64 makes FromBase64String throw here.
            txtPassword.Text = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(passwordEncrypted))
        End If
    End Sub
#End Region

#Region " Helper Functions "

#End Region

    Private Sub grpboxSftpConfiguration_Enter(sender As Object, e As EventArgs) Handles grpboxSftpConfiguration.Enter

    End Sub
End Class
