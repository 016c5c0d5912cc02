Imports SharedObjects

Public Class frmExplainTime
    Private mDoNotShow As Boolean = False
    Public ReadOnly Property DoNotShow() As Boolean
        Get
            Return mDoNotShow
        End Get
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' Copied only on OK, so DoNotShow stays False if the form closes any other way.
        mDoNotShow = chkDoNotShow.Checked
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
