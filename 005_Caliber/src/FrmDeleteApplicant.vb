' Asks how to delete something and returns DialogResult Yes when rDelete is checked, No for any
' other choice, and Cancel from the cancel button.
Imports SharedObjects
Public Class FrmDeleteApplicant

    Public Sub New(ByVal typ As String)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        ' Puts the caller's typ into every [type] placeholder of the rRemove caption.
        rRemove.Text = rRemove.Text.Replace("[type]", typ)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If rDelete.Checked Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.DialogResult = DialogResult.No
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
