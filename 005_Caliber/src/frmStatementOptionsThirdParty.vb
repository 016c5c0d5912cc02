''' <summary>
''' Dialog whose OK and Cancel buttons set DialogResult, which closes it when shown with ShowDialog;
''' afterward the caller reads the two email checkboxes' checked states through read-only
''' properties.
''' </summary>
Public Class frmStatementOptionsThirdParty
    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Public ReadOnly Property SendEmail As Boolean
        Get
            Return chkSendEmail.Checked
        End Get
    End Property

    Public ReadOnly Property IncludeEmailStatements As Boolean
        Get
            Return chkIncludeEmailOwners.Checked
        End Get
    End Property
End Class
