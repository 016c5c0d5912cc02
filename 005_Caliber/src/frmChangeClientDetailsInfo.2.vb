Partial Public Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm

    Private ans As AlmeVo.Enums.AccountNumberSettings = AlmeVo.Enums.AccountNumberSettings.Global
    Private arAPAccounts As ArrayList = New ArrayList 'an array of Account
    Private bReadOnly As Boolean = False
    Private bIsFirst As Boolean = True
    Private bIsLoading As Boolean = True 'starts off as true until we hit the end of the form load function
    Private bLogoChanged As Boolean = False 'Client logo changed
    Private mOverrideTemplateID As Integer = 0 'remembers the override template id so we can save it before refreshing for the ar attorney tab
    Private mOnViolationCloseTemplateId As Integer = 0
    Private ReadOnly _logger As Serilog.ILogger = LoggingService.LogService.GetLogger(GetType(frmChangeClientDetailsInfo), Nothing)

    Public Sub New(ByRef clnt As Common_Objects.Client) 'used when you create the form

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon()
        ' Assigned before LoadForm so that any settings load it triggers can read
        ' curClient.ClientID.
        curClient = clnt
        LoadForm()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub LoadGlobalSettings()
        ' ID 0 loads the global settings. This must run before LoadClientSettings, which copies
        ' gblSettings when the client has no row of its own.
        gblSettings = New Common_Objects.CaliberWebSettings
        gblSettings.LoadSettings(0)
    End Sub

    Private Sub LoadClientSettings()
        clientSettings = New Common_Objects.CaliberWebSettings
        ' A SettingID above zero means the client has its own stored settings.
        clientSettings.LoadSettings(curClient.ClientID)
        ' If Client has no custom settings default them to global settings
        If clientSettings.SettingID > 0 Then
            With clientSettings
                chkSendEmail.Checked = .SendEmail
                ' When sending is off, the manager and other boxes and the address are cleared
                ' even if stored values exist.
                If .SendEmail Then
                    chkEmailManager.Checked = .EmailManager
                    chkEmailOther.Checked = .EmailOther
                    ' The stored address is shown only while EmailOther is set. Otherwise the box
                    ' is emptied.
                    If .EmailOther Then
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
        Else
            ' No stored row for this client, so it starts from a copy of the global defaults. The
            ' same display rules then apply as for a client's own settings.
            clientSettings = gblSettings.Copy
            With clientSettings
                ' The ID is cleared so the copy does not carry the global record's SettingID.
                .SettingID = 0
                ' The copy is taken over by this client rather than left pointing at the global
                ' record.
                .ClientID = curClient.ClientID
                chkSendEmail.Checked = .SendEmail
                If .SendEmail Then
                    chkEmailManager.Checked = .EmailManager
                    chkEmailOther.Checked = .EmailOther
                    If .EmailOther Then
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
        End If
    End Sub

End Class
