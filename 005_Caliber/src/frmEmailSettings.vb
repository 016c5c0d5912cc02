' Edits SMTP server details and per-type message templates for either the global or the local
' email configuration, chosen by the constructor flag. LoadForm copies the chosen Email object's
' server fields into the form and fills the type combo. The combo's selection handler then swaps
' one Setting at a time in and out of the message editors through SaveEmailSetting, with
' curSetting tracking which Setting the editors currently show. Saving writes the server fields
' back, then either stores the object as a database blob (global) or calls its own Save (local),
' and hands it to Globals. The form can also send a test message built from the unsaved editor
' contents and, in local mode, delete the local settings file so the global settings take over.
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Container
Imports DevExpress.Utils
Imports AlmeVo
Imports System.Drawing.Drawing2D
Imports System.Net
Imports System.Net.Mail
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports System.Security.Cryptography.X509Certificates
Imports ToolTips
Imports System.IO

Public Class frmEmailSettings
    ''' <summary>
    ''' True when editing the global configuration; it decides the title, whether the clear button
    ''' shows, which Email object LoadForm picks and where btnSave stores it.
    ''' </summary>
    Dim mGlobalSetting As Boolean = False
    ''' <summary>
    ''' The Email object being edited; LoadForm must set it before any combo selection, since the
    ''' selection handler walks its Settings without a null check.
    ''' </summary>
    Dim curEmail As EmailFactory.Email
    ''' <summary>
    ''' The Setting whose values the message editors currently show; Nothing until the first combo
    ''' selection, and written back from the editors before the selection moves or the form saves.
    ''' </summary>
    Dim curSetting As EmailFactory.Email.Setting

    ' Clear Local Email Settings
    Private mLocalEmailSettingsFilePath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "emailsettings.bin")

    ''' <summary>
    ''' Fixes the mode for the form's lifetime; LoadForm still has to be called afterwards to fill
    ''' the editors.
    ''' </summary>
    Public Sub New(ByVal GlobalSetting As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' Theming
        Me.Icon = SharedObjects.Globals.Favicon

        mGlobalSetting = GlobalSetting

        If mGlobalSetting Then
            Me.Text = "Global Email Settings"
        End If
        ' Clear Local Email Settings
        ShouldWeShowClearLocalSettingsButton()
    End Sub

    ''' <summary>
    ''' Username and password are only copied in when authentication is required, so otherwise those
    ''' boxes keep their designer text. Setting SelectedIndex to 0 at the end raises the selection
    ''' handler, which loads the first type's Setting or creates one.
    ''' </summary>
    Public Sub LoadForm()
        If mGlobalSetting = True Then
            curEmail = Globals.GlobalEmailSetting
        Else
            curEmail = Globals.LocalEmailSetting
        End If

        cboTypes.Items.Clear()
        txtSMTPServer.Text = curEmail.SMTPServer
        txtSMTPPortNumber.Text = curEmail.PortNumber
        chkSSL.Checked = curEmail.SSLSetting
        chkTLS.Checked = curEmail.TLS
        chkRequiresAuth.Checked = curEmail.RequiresAuth
        If chkRequiresAuth.Checked Then
            txtUserName.Text = curEmail.UserName
            txtPassword.Text = curEmail.Password
        End If

        Dim settingName As String
        ' Every name of the EmailSettingTypes enum is a candidate combo entry, in declaration
        ' order.
        For i = 0 To System.Enum.GetNames(GetType(EmailFactory.Email.Setting.EmailSettingTypes)).Length - 1
            settingName = System.Enum.GetNames(GetType(EmailFactory.Email.Setting.EmailSettingTypes))(i)
            ' Do not allow resale document setting if not using
            If Not Globals.gMgmtCO Is Nothing AndAlso (settingName <> "EscrowDocuments" Or Globals.gMgmtCO.UseResaleDocs) Then
                cboTypes.Items.Add(settingName)
            End If
        Next

        If cboTypes.Items.Count > 0 Then cboTypes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Points curEmail at the global Email object; LoadForm reassigns curEmail, so this only takes
    ''' effect if called after LoadForm.
    ''' </summary>
    Public Sub LoadLocalFromGlobal()
        curEmail = Globals.GlobalEmailSetting
    End Sub

    ''' <summary>
    ''' The parameter shadows the curSetting field. Other Setting objects of the same Type are
    ''' collected first and removed in a second loop rather than during enumeration; for example,
    ''' two Settings of one type leave only the one passed in. Then the message editors' values are
    ''' copied into it.
    ''' </summary>
    Private Sub SaveEmailSetting(ByVal curSetting As EmailFactory.Email.Setting)
        Dim RemoveList As New ArrayList
        If Not curEmail Is Nothing Then
            For Each existingSetting As EmailFactory.Email.Setting In curEmail.Settings
                If existingSetting.Type = curSetting.Type AndAlso existingSetting IsNot curSetting Then
                    RemoveList.Add(existingSetting)
                End If
            Next
        End If

        For Each currem As EmailFactory.Email.Setting In RemoveList
            curEmail.Settings.Remove(currem)
        Next

        curSetting.Body = txtBody.Text
        curSetting.CCAddresses = txtCC.Text
        curSetting.FromDisplayName = txtDisplay.Text
        curSetting.FromAddress = txtFrom.Text
        curSetting.ReplyToAddress = txtReplyTo.Text
        curSetting.Subject = txtSubject.Text
        curSetting.ReturnReceipt = chkReturnReceipt.Checked
        curSetting.UseUsersEmailAddress = chkUseUserEmail.Checked
        curSetting.UseManagerEmailAddress = chkManagerEmail.Checked
    End Sub

    ' Clear Local Email Settings
    ' Deletes local email settings file
    Private Function ClearLocalEmailSettings(ByRef erMsg As String) As Boolean
        ' A missing file is not an error. Any exception returns False with the full exception text
        ' in erMsg and skips clearing the in-memory settings.
        Try
            ' Delete file
            If System.IO.File.Exists(mLocalEmailSettingsFilePath) Then
                System.IO.File.Delete(mLocalEmailSettingsFilePath)
            End If

            ' Clear local email settings from memory and reload global email settings in case there are no local email settings to clear on load
            Globals.ClearLocalEmailSettings()

        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        ' No errors
        Return True
    End Function
    ''' <summary>
    ''' Returns False only on failure, with the message in erMsg. Answering No returns True with
    ''' bCleared left False, and a successful clear returns True with bCleared True.
    ''' </summary>
    Private Function ClearLocalEmailSettingsWithAsk(ByRef bCleared As Boolean, ByRef erMsg As String) As Boolean
        Try
            If MessageBox.Show("Are you sure you wish to clear your local email settings? Taking this action will close this window and revert Caliber to using the Global Email Settings.", "Clear Local Email Settings", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                If Not ClearLocalEmailSettings(erMsg) Then
                    Return False
                Else
                    bCleared = True
                End If
            End If

        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Run from the constructor. The clear button keeps its designer visibility only in local mode
    ''' when the settings file exists; with no file the title marks the settings as inherited from
    ''' global. Any exception is ignored, leaving the button as designed.
    ''' </summary>
    Private Sub ShouldWeShowClearLocalSettingsButton()
        Try
            If mGlobalSetting Then   ' Global Settings
                btnClearLocalEmailSettings.Visible = False
            Else    'Local Settings
                If Not System.IO.File.Exists(mLocalEmailSettingsFilePath) Then
                    btnClearLocalEmailSettings.Visible = False
                    Me.Text = "Local Email Settings (from Global)"
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the type changes, including when LoadForm selects index 0. The previous
    ''' Setting is written back first so switching types loses no edits; then the first Setting in
    ''' curEmail with the selected type fills the editors.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedIndexChanged
        Dim found As Boolean = False
        If Not curSetting Is Nothing Then
            SaveEmailSetting(curSetting)
        End If

        For Each existingSetting As EmailFactory.Email.Setting In curEmail.Settings
            If Not existingSetting Is Nothing Then
                ' Matching is by the value the combo text names, as a type has more than one name.
                If existingSetting.Type = [Enum].Parse(GetType(EmailFactory.Email.Setting.EmailSettingTypes), cboTypes.SelectedItem) Then
                    txtBody.Text = existingSetting.Body
                    txtCC.Text = existingSetting.CCAddresses
                    txtDisplay.Text = existingSetting.FromDisplayName
                    txtFrom.Text = existingSetting.FromAddress
                    txtReplyTo.Text = existingSetting.ReplyToAddress
                    txtSubject.Text = existingSetting.Subject
                    chkReturnReceipt.Checked = existingSetting.ReturnReceipt
                    chkUseUserEmail.Checked = existingSetting.UseUsersEmailAddress
                    chkManagerEmail.Checked = existingSetting.UseManagerEmailAddress
                    curSetting = existingSetting
                    found = True
                    Exit For
                End If

            End If
        Next

        ' No Setting for this type exists yet, so a fresh Setting's default values fill the
        ' editors. It is appended to curEmail.Settings, so it is saved with the rest even if left
        ' unchanged.
        If found = False Then
            Dim newsetting As New EmailFactory.Email.Setting
            txtBody.Text = newsetting.Body
            txtCC.Text = newsetting.CCAddresses
            txtDisplay.Text = newsetting.FromDisplayName
            txtFrom.Text = newsetting.FromAddress
            txtReplyTo.Text = newsetting.ReplyToAddress
            txtSubject.Text = newsetting.Subject
            chkReturnReceipt.Checked = newsetting.ReturnReceipt
            chkUseUserEmail.Checked = newsetting.UseUsersEmailAddress
            chkManagerEmail.Checked = newsetting.UseManagerEmailAddress
            newsetting.Type = [Enum].Parse(GetType(EmailFactory.Email.Setting.EmailSettingTypes), cboTypes.SelectedItem)
            curEmail.Settings.Add(newsetting)
            curSetting = newsetting
        End If
    End Sub

    ''' <summary>
    ''' Checking this empties and locks the From box; a test send then stops at the From validation
    ''' until the box is unchecked and filled again.
    ''' </summary>
    Private Sub chkUseUserEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseUserEmail.CheckedChanged
        If chkUseUserEmail.Checked Then
            txtFrom.Text = ""
            txtFrom.Enabled = False
        Else
            txtFrom.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' The open type's Setting is saved before the server fields so its editor contents are kept.
    ''' Any error message exits early without setting DialogResult, so the form stays open and
    ''' Globals is not updated.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sSQL As String = ""
        If Not curSetting Is Nothing Then SaveEmailSetting(curSetting)
        curEmail.SMTPServer = txtSMTPServer.Text
        ' The password is taken from its box whether or not authentication is required.
        curEmail.Password = txtPassword.Text
        curEmail.PortNumber = txtSMTPPortNumber.Text.Trim
        curEmail.RequiresAuth = chkRequiresAuth.Checked
        curEmail.SSLSetting = chkSSL.Checked
        curEmail.TLS = chkTLS.Checked
        curEmail.UserName = txtUserName.Text.Trim
        If mGlobalSetting Then
            Dim curMem As New MemoryStream
            ' Global mode serializes the whole Email object into a byte buffer that is stored as
            ' one blob row.
            curEmail.SaveGlobal(curMem)
            If Not curMem Is Nothing Then
                Dim mBuffer() As Byte
                mBuffer = curMem.ToArray
                Dim ER As String = ""
                Dim ID As Integer = 0
                ' The blob is written to the row with the highest ID.
                sSQL = "SELECT Max(ID) FROM GlobalEmailSettings"
                Globals.DT.SelectScalarInteger(sSQL, ID, ER)
                If ER <> "" Then MsgBox(ER, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
                Dim serverParams As New List(Of System.Data.OleDb.OleDbParameter)
                ' OleDb binds the parameter by position to the ? placeholder, and an empty server
                ' name is sent as DBNull. This runs before the blob is stored, so a later failure
                ' leaves it written.
                serverParams.Add(New System.Data.OleDb.OleDbParameter("@Value", If(String.IsNullOrEmpty(curEmail.SMTPServer), CObj(DBNull.Value), CObj(curEmail.SMTPServer))))
                Globals.DT.ExecuteSQL("EXEC SaveSetting 'Email_SMTPServer', ?", ER, serverParams)
                If ER <> "" Then MsgBox(ER, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
                ' With no row yet (ID still 0 or less), a row with a NULL blob is inserted and its
                ' ID is read again so UploadObject has a row to fill.
                If ID <= 0 Then
                    sSQL = "INSERT INTO GlobalEmailSettings (SettingBlob) VALUES (NULL)"
                    Globals.DT.ExecuteSQL(sSQL, ER, Nothing)
                    If ER <> "" Then MsgBox(ER, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
                    sSQL = "SELECT Max(ID) FROM GlobalEmailSettings"
                    Globals.DT.SelectScalarInteger(sSQL, ID, ER)
                    If ER <> "" Then MsgBox(ER, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
                End If
                Globals.DT.UploadObject(mBuffer, "GlobalEmailSettings", "ID", "SettingBlob", ID, ER)
                If ER <> "" Then MsgBox(ER, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
            End If
            Globals.SetGlobalEmailSetting(curEmail)
        Else
            ' Local mode lets the Email object save itself, then publishes it as the local
            ' setting.
            curEmail.Save()
            Globals.SetLocalEmailSetting(curEmail)
        End If

        ' Setting DialogResult on a form shown with ShowDialog closes it and reports OK to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub


    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Builds and sends a message from the current editor contents, not the saved settings, to the
    ''' addresses typed at the prompt. Server, From and Subject must be non-empty, and an empty
    ''' prompt answer, including Cancel, sends nothing.
    ''' </summary>
    Private Sub btnSendTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSendTest.Click
        Dim bDEBUG As Boolean = False
        If txtSMTPServer.Text = "" Then
            MsgBox("You must first enter an SMTP Server address.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtSMTPServer.Focus()
            Exit Sub
        End If

        If txtFrom.Text = "" Then
            MsgBox("You must first enter a From address.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtFrom.Focus()
            Exit Sub
        End If

        If txtSubject.Text = "" Then
            MsgBox("You must first enter a Subject.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtSubject.Focus()
            Exit Sub
        End If

        Dim sTo As String = InputBox("Who would you like to send this test email to?", "To: Address")

        Try
            If sTo <> "" Then
                Using curMailMessage As New MailMessage, curSmtp As New SmtpClient

                If bDEBUG Then
                    MsgBox("1")
                End If

                ' TLS has no separate step here; checking TLS forces SSL on through its handler,
                ' so both end up as EnableSsl.
                If chkSSL.Checked Then
                    curSmtp.EnableSsl = True
                End If

                If txtSMTPPortNumber.Text <> "" Then
                    Dim iPort As String = txtSMTPPortNumber.Text.Trim
                    ' Port 25 is left as SmtpClient's default; for example, "587" sets Port to
                    ' 587.
                    If iPort <> "25" Then
                        curSmtp.Port = CInt(AlmeVo.xNullFunctions.iNull(iPort))
                    End If
                End If

                If bDEBUG Then
                    MsgBox("2")
                    MsgBox(txtPassword.Text)
                End If

                If chkRequiresAuth.Checked Then
                    Dim myCredentials As New NetworkCredential()
                    curSmtp.UseDefaultCredentials = False
                    curSmtp.Credentials = New NetworkCredential(txtUserName.Text.Trim, txtPassword.Text.Trim)
                End If

                If bDEBUG Then
                    MsgBox("3")
                End If
                Dim sMultiple() As String = sTo.Split(";"c)

                For x = 0 To sMultiple.Length - 1
                    Try
                        curMailMessage.To.Add(sMultiple(x).Trim)
                    Catch

                    End Try
                Next

                If bDEBUG Then
                    MsgBox("4")
                End If

                If Not txtCC.Text = "" Then
                    sMultiple = Nothing

                    sMultiple = txtCC.Text.Split(";"c)

                    For x = 0 To sMultiple.Length - 1
                        Try
                            curMailMessage.CC.Add(sMultiple(x).Trim)
                        Catch

                        End Try
                    Next
                End If

                Try
                    ' The display name falls back to the From address itself when blank. A parse
                    ' failure is ignored here and leaves From unset.
                    curMailMessage.From = New MailAddress(txtFrom.Text, IIf(txtDisplay.Text.Trim <> "", txtDisplay.Text, txtFrom.Text))
                Catch ex As Exception

                End Try

                If Not txtReplyTo.Text = "" Then
                    curMailMessage.ReplyToList.Add(New MailAddress(txtReplyTo.Text))
                End If

                curMailMessage.Subject = txtSubject.Text
                curMailMessage.IsBodyHtml = False
                curMailMessage.Body = txtBody.Text

                If bDEBUG Then
                    MsgBox("5")
                End If
                ' The read-receipt header goes to the first Reply-To address, so a checked receipt
                ' with no Reply-To adds nothing.
                If chkReturnReceipt.Checked Then
                    If curMailMessage.ReplyToList.Count > 0 Then
                        Dim ma = curMailMessage.ReplyToList(0)
                        curMailMessage.Headers.Add("Disposition-Notification-To", ma.Address)
                    End If
                End If

                If bDEBUG Then
                    MsgBox("6")
                End If

                curSmtp.Host = txtSMTPServer.Text

                If bDEBUG Then
                    MsgBox("7")
                End If
                curSmtp.Send(curMailMessage)
                MsgBox("Test email was sent.", MsgBoxStyle.Information, "Test Email Sent")
                End Using
            End If
        Catch ex As SmtpException
            ' SMTP and network failures show the full exception text; other failures show only the
            ' message.
            MsgBox(ex.ToString)
        Catch ex As WebException
            MsgBox(ex.ToString)
        Catch ex As Exception
            MsgBox("Test email failed to send for the following reason:  " & ex.Message, MsgBoxStyle.Exclamation, "Test Email Failed")
            If bDEBUG Then
                MsgBox(ex.ToString)
            End If
            Try
                If bDEBUG Then
                    MsgBox(ex.InnerException.ToString)
                End If
            Catch ex1 As Exception

            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a server certificate only when SslPolicyErrors is None.
    ''' </summary>
    Private Shared Function customCertValidation(ByVal sender As Object, ByVal cert As X509Certificate, ByVal chain As X509Chain, ByVal errors As System.Net.Security.SslPolicyErrors) As Boolean
        Dim validCertificate As Boolean = (errors = System.Net.Security.SslPolicyErrors.None)

        Return validCertificate
    End Function

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' gPrimaryAppPath is joined without a separator, so it must end with one. Nothing happens
        ' when the PDF is absent.
        If System.IO.File.Exists(Globals.gPrimaryAppPath & "Documents\Email Settings.pdf") Then
            Shell("Explorer.exe " & ChrW(34) & Globals.gPrimaryAppPath & "Documents\Email Settings.pdf" & ChrW(34), AppWinStyle.NormalFocus)
        End If
    End Sub

    Private Sub txtSMTPServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPServer.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' The credential boxes are editable only while authentication is required; their text is kept
    ''' when disabled.
    ''' </summary>
    Private Sub chkRequiresAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRequiresAuth.CheckedChanged
        If chkRequiresAuth.Checked Then
            gbCredentials.Enabled = True
        Else
            gbCredentials.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Redraws the gradient background over the whole client area on each paint.
    ''' </summary>
    Private Sub frmEmailSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Checking TLS forces SSL on and locks it; unchecking TLS unlocks SSL but leaves it checked.
    ''' </summary>
    Private Sub chkUseTLS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTLS.CheckedChanged
        If chkTLS.Checked Then
            chkSSL.Checked = True
            chkSSL.Enabled = False
        Else
            chkSSL.Enabled = True
        End If
    End Sub

    Private Sub pbHelpEmailSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbHelpEmailSettings.Click
        ' Hands the clicked picture box to the tooltip helper.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    ' Clear Local Email Settings
    Private Sub btnClearLocalEmailSettings_Click(sender As Object, e As EventArgs) Handles btnClearLocalEmailSettings.Click
        ' Errors are shown in a message box. A confirmed clear closes the form after the notice,
        ' while answering No leaves the form open and unchanged.
        Dim erMsg = ""
        Dim bCleared As Boolean = False

        If Not ClearLocalEmailSettingsWithAsk(bCleared, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            If bCleared Then
                MsgBox("Settings cleared!", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Me.Close()
            End If
        End If

    End Sub
End Class
