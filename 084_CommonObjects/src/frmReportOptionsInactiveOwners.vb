Imports SharedObjects

Public Class frmReportOptionsInactiveOwners

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon

    End Sub

    ''' <summary>
    ''' Read this only after ShowDialog returns OK.
    ''' </summary>
    Public ReadOnly Property IncludeInactiveOwners As Boolean
        Get
            Return chkIncludeInactiveOwners.Checked
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Setting DialogResult ends ShowDialog, so no Close call is needed.
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        DialogResult = DialogResult.Cancel

    End Sub

End Class
