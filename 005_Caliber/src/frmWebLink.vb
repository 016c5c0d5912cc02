' Dialog for creating, editing or viewing a web link that is either an email link or a URL link.
' The two constructors store the read-only flag and, when editing, the link to show. Load fills
' the controls from that link and locks them in read-only mode. The combo box index decides which
' panel is visible and which checks the Save handler runs; Save sets DialogResult OK only after
' every check passes.
Imports System.Net.Mail
Imports Common_Objects
Imports SharedObjects
Imports ThemeTools.Functions

Public Class frmWebLink

    ''' <summary>
    ''' Nothing means a new link; otherwise Load copies this link's values into the controls.
    ''' </summary>
    Private curWebLink As WebLink = Nothing
    Private bReadOnly As Boolean = False


    Public Sub New([readOnly] As Boolean)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        bReadOnly = [readOnly]
    End Sub


    ''' <summary>
    ''' The link is kept only as a reference for Load to read.
    ''' </summary>
    Public Sub New(ByRef wl As WebLink, [readOnly] As Boolean)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        curWebLink = wl
        bReadOnly = [readOnly]
    End Sub


    Private Sub frmWebLink_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Load Existing Values
        If curWebLink Is Nothing Then
            ' Setting the index raises SelectedIndexChanged, so a new link opens on the email
            ' panel.
            cboLinkTypes.SelectedIndex = 0
        Else
            With curWebLink
                ' LinkType is used directly as the combo index, so the combo items must stay in
                ' the same order as the LinkTypes values.
                cboLinkTypes.SelectedIndex = .LinkType
                txtLinkText.Text = .LinkText
                If .LinkType = WebLink.LinkTypes.Email Then
                    ' The other link type's boxes are blanked so the hidden panel holds no values.
                    txtURL.Text = ""
                    txtEmails.Text = .Emails
                    txtSubject.Text = .SubjectLine
                Else
                    txtURL.Text = .URL
                    txtEmails.Text = ""
                    txtSubject.Text = ""
                End If
            End With
        End If

        If bReadOnly = True Then
            'Set things up for Read Only
            btnSave.Enabled = False
            txtEmails.ReadOnly = True
            txtLinkText.ReadOnly = True
            txtSubject.ReadOnly = True
            txtURL.ReadOnly = True
            cboLinkTypes.Enabled = False
            Me.Text = Me.Text & " (read only)"
        End If
    End Sub


    Private Sub cboLinkTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLinkTypes.SelectedIndexChanged
        ' Only index 0 (email) and index 1 (URL) show a panel; any other index hides both.
        pnlEmail.Visible = (cboLinkTypes.SelectedIndex = 0)
        pnlURL.Visible = (cboLinkTypes.SelectedIndex = 1)
    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Only an empty string fails here; text that is only spaces passes.
        If txtLinkText.Text = "" Then
            MsgBox("You must enter a link text.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtLinkText.Focus()
        Else
            If ((cboLinkTypes.SelectedIndex = 0) And (txtEmails.Text = "")) Then
                MsgBox("You must enter at least one email address.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtEmails.Focus()
                Exit Sub
            End If

            If cboLinkTypes.SelectedIndex = 0 Then
                'Validate Emails
                Dim emails() As String = txtEmails.Text.Split(";")
                For i As Integer = 0 To emails.Length - 1
                    ' An entry containing both brackets anywhere, such as "[ManagerEmail]", is
                    ' accepted without checking.
                    If (emails(i).Contains("[") And emails(i).Contains("]")) Then
                        'Skip email address validation if the string contains field codes otherwise try to validate the email address
                    Else
                        Try
                            ' The object is created only so that a badly formed address throws;
                            ' any one failure stops the whole save.
                            Dim curEmail As New MailAddress(emails(i).Trim)
                        Catch ex As Exception
                            MsgBox("One or more email addresses is invalid.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                            txtEmails.Focus()
                            Exit Sub
                        End Try
                    End If
                Next
            ElseIf ((cboLinkTypes.SelectedIndex = 1) And (txtURL.Text = "")) Then
                MsgBox("You must enter a URL for this link.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtURL.Focus()
                Exit Sub
            End If

            If ((cboLinkTypes.SelectedIndex = 1) And Not (txtURL.Text.ToLower.StartsWith("http://") Or txtURL.Text.ToLower.StartsWith("https://"))) Then
                txtURL.Text = "http://" & txtURL.Text
            End If

            ' Every failed check exits before this line, so the dialog stays open until the input
            ' is valid.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnFieldCodes_Click(sender As Object, e As EventArgs) Handles btnFieldCodes.Click
        Const helpText As String = "The following field codes may be used in the 'Link Text', 'URL', 'Subject', and 'Emails' fields:" & vbCrLf & vbCrLf &
        "  [ClientName]" & vbCrLf &
        "  [ClientCode]" & vbCrLf &
        "  [ClientWebsite]" & vbCrLf &
        "  [ManagerName]" & vbCrLf &
        "  [ManagerEmail]"

        MsgBox(helpText, MsgBoxStyle.Information, "Valid Web Link Field Codes")
    End Sub


    Private Sub frmWebLink_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Fills the client area with the shared theme gradient on every repaint.
        PaintGradient(Me.ClientRectangle, e)
    End Sub


End Class
