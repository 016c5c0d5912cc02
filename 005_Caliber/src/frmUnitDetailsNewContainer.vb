Public Class frmUnitDetailsNewContainer

    Private WithEvents fud As frmUnitDetailsNew

    Public Sub New(ByVal bAllowEdit As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        fud = New frmUnitDetailsNew(bAllowEdit)
        fud.Dock = DockStyle.Fill
        Panel1.Controls.Add(fud)

        ' Pressing Enter also closes the dialog.
        Me.AcceptButton = btnCancel

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the modal dialog, so callers always get OK from Close.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
