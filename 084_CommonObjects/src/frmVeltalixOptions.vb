''' <summary>
''' Dialog for one option, whether to use a unique client ID format. Its property reads and writes
''' the checkbox directly. The constructor seeds the checkbox, and the Save and Cancel buttons close
''' the form with OK or Cancel, so callers read the property afterward.
''' </summary>
Public Class frmVeltalixOptions

    Public Sub New(Optional useUniqueClientIdFormat As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon
        Me.chkUseUniqueClientIdFormat.Checked = useUniqueClientIdFormat

    End Sub

    Public Property UseUniqueClientIdFormat() As Boolean

        Get
            Return chkUseUniqueClientIdFormat.Checked
        End Get
        Set(value As Boolean)
            chkUseUniqueClientIdFormat.Checked = value
        End Set
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

End Class
