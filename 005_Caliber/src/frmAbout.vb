''' <summary>
''' The splash screen (My.Application.SplashScreen) and the About box (frmMain's About item,
''' New frmAbout(True)). It shows the program's name and version; while bIsLoading it says that
''' the program is starting, else it has an OK button that closes it.
''' </summary>
Public Class frmAbout
    Inherits DevExpress.XtraEditors.XtraForm

    Public bIsLoading As Boolean = True

    Private ReadOnly lblName As New Label With {.Dock = DockStyle.Top, .Height = 40, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Arial", 14, FontStyle.Bold)}
    Private ReadOnly lblVersion As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly lblStatus As New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleCenter}
    Private ReadOnly btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.New(False)
    End Sub

    ''' <param name="bFromMenu">True when the user opened it from the menu (an About box with an OK button).</param>
    Public Sub New(bFromMenu As Boolean)
        Text = "About " & gAppName
        FormBorderStyle = If(bFromMenu, FormBorderStyle.FixedDialog, FormBorderStyle.None)
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = bFromMenu
        ClientSize = New Size(360, 150)
        Controls.AddRange(New Control() {btnOK, lblStatus, lblVersion, lblName})
        AcceptButton = btnOK
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblName.Text = gAppName
        lblVersion.Text = "Version " & gVersion
        lblStatus.Text = If(bIsLoading, "Starting...", "")
        btnOK.Visible = Not bIsLoading
    End Sub

End Class
