' Collects a sender address, subject, body and, for transition-team mail, a list of attachment
' paths in a dialog, but sends nothing itself. The caller reads the read-only properties once the
' dialog returns OK. The one-argument constructor serves general support mail. The two-argument
' constructor also sets a transition flag, which makes Load resize the fields and show the
' attachment panel. Send validates the input, copies any typed sender and file paths into the
' fields, and then sets DialogResult.
Imports Caliber
Imports System.Net.Mail
Imports ThemeTools.Functions
Namespace Global.Telmevia
Public Class frmEmailtoSupport
    ''' <summary>
    ''' Holds the constructor's address, which Send replaces with the typed text whenever txtFrom is
    ''' shown.
    ''' </summary>
    Private mFromEmailAddress As String = ""
    Private mbTransitionEmail As Boolean = False
    Private mToEmailAddress As String = ""
    ''' <summary>
    ''' Stays Nothing unless this is a transition email and at least one file was picked, so callers
    ''' must check for Nothing.
    ''' </summary>
    Private mAttachments As ArrayList = Nothing

    Public ReadOnly Property FromEmailAddress() As String
        Get
            Return mFromEmailAddress
        End Get
    End Property
    Public ReadOnly Property ToEmailAddress() As String
        Get
            Return mToEmailAddress
        End Get
    End Property

    Public ReadOnly Property Subject() As String
        Get
            Return txtSubject.Text
        End Get
    End Property
    Public ReadOnly Property Body() As String
        Get
            Return txtBody.Text
        End Get
    End Property
    Public ReadOnly Property CCUser() As Boolean
        Get
            Return chkCC.Checked
        End Get
    End Property

    Public ReadOnly Property Attachments() As ArrayList
        Get
            Return mAttachments
        End Get
    End Property


    Public Sub New(ByVal FromEmail As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.GLOBALS.FavIcon
        mFromEmailAddress = FromEmail
        lblFrom.Text = FromEmail
        ' An empty address hides the label and shows the editable txtFrom, which Send then
        ' requires and checks.
        lblFrom.Visible = (FromEmail <> "")
        txtFrom.Visible = (FromEmail = "")
    End Sub
    Public Sub New(ByVal sFromEmail As String, ByVal sEmailTo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.GLOBALS.FavIcon
        mFromEmailAddress = sFromEmail
        mToEmailAddress = sEmailTo
        ' Load reads this flag to apply the layout, because the layout changes are made there
        ' rather than in the constructor.
        mbTransitionEmail = True
        lblFrom.Text = sFromEmail
        lblFrom.Visible = (sFromEmail <> "")
        txtFrom.Visible = (sFromEmail = "")
        Me.Text = "Telmevia Transition Team Email"
    End Sub
    ''' <summary>
    ''' Runs only in transition mode and replaces the subject with a fixed default.
    ''' </summary>
    Private Sub SetupTransitionEmail()
        Me.lblSendTo.Text = "Telmevia Transition Team (" & mToEmailAddress & ")"
        txtSubject.Text = "ATTN: Transition Team"

        txtFrom.Size = New Size(443, 20)
        txtSubject.Size = New Size(427, 20)
        txtBody.Size = New Size(762, 403)
        txtBody.Location = New Point(10, 118)
        pnlAttachments.Visible = True
    End Sub
    Private Sub frmEmailtoSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mbTransitionEmail Then
            Call SetupTransitionEmail()
        End If
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' The empty check runs first so the user gets the "must enter" message rather than the
        ' format message.
        If txtFrom.Visible And txtFrom.Text = "" Then
            MsgBox("You must enter your email address in the 'FROM' field. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtFrom.Focus()
            Exit Sub
        End If
        If txtFrom.Visible Then
            Try
                ' The MailAddress object serves only as a format check: malformed text such as
                ' "abc" throws, and the object is discarded.
                Dim fromAddress As New MailAddress(txtFrom.Text)
            Catch x As Exception
                MsgBox("You must enter a valid email address in the 'FROM' field. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtFrom.Focus()
                Exit Sub
            End Try
            mFromEmailAddress = txtFrom.Text
        End If
        If txtSubject.Text = "" Then
            MsgBox("You must enter something in the 'SUBJ' field. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtSubject.Focus()
            Exit Sub
        End If

        ' Stores each picked file as its full path string.
        If mbTransitionEmail AndAlso ucAttachments.FileCount > 0 Then
            mAttachments = New ArrayList
            For Each item As IO.FileInfo In ucAttachments.FileList
                mAttachments.Add(item.FullName)
            Next
        End If

        ' Setting DialogResult closes a modally shown form and hands OK back to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmEmailtoSupport_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Call PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
End Namespace
