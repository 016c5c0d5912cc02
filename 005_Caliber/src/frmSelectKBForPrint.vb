''' <summary>
''' Collects print options as flags that start False and are exposed as read-only properties, so
''' callers should read them after the dialog returns OK. The constructor decides whether the
''' show-inactive checkbox appears and sets its initial tick. When the checkbox is hidden, it is
''' unticked and the form shrinks to 260 by 174. Clicking Print sets the flags from the radio
''' buttons: rVM sets both violations and MP, rV sets violations only, and rM sets MP only. The RA
''' flag copies its checkbox. ShowInactive is read only while its checkbox is visible; otherwise it
''' stays False. Cancel returns Cancel, and painting draws the theme gradient.
''' </summary>
Public Class frmSelectKBForPrint

#Region " Property Declarations "

    Private bIncludeViolations As Boolean = False
    Public ReadOnly Property IncludeViolations() As Boolean
        Get
            Return bIncludeViolations
        End Get
    End Property

    Private bIncludeMP As Boolean = False
    Public ReadOnly Property IncludeMP() As Boolean
        Get
            Return bIncludeMP
        End Get
    End Property

    'Lets the user choose whether RA is printed
    Private bIncludeRA As Boolean = False
    Public ReadOnly Property IncludeRA() As Boolean
        Get
            Return bIncludeRA
        End Get
    End Property

    Private bShowInactive As Boolean = False
    Public ReadOnly Property ShowInactive() As Boolean
        Get
            Return bShowInactive
        End Get
    End Property

#End Region

    Public Sub New(bShowInactiveCheckbox As Boolean, bCheckInactive As Boolean)

        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Give the form the Favicon we use for all our forms
        Me.Icon = SharedObjects.Globals.Favicon

        chkShowInactive.Visible = bShowInactiveCheckbox
        If bShowInactiveCheckbox Then
            chkShowInactive.Checked = bCheckInactive
        Else
            chkShowInactive.Checked = False
            Me.Size = New Size(260, 174)
        End If

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        If rVM.Checked Then
            bIncludeViolations = True
            bIncludeMP = True
        End If
        If rV.Checked Then
            bIncludeViolations = True
        ElseIf rM.Checked Then
            bIncludeMP = True
        End If
        bIncludeRA = chkIncludeRA.Checked

        If chkShowInactive.Visible Then
            bShowInactive = chkShowInactive.Checked
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub frmSelectKBForPrint_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
