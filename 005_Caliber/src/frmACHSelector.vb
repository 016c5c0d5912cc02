' Modal dialog in which the user picks one ComboObj from a list supplied by the caller.
' SelectedItem is filled only when Save is pressed with an item chosen, which also returns
' DialogResult.OK.
Imports SharedObjects
Imports ThemeTools

Public Class frmACHSelector
    Dim selCBO As ComboObj = Nothing
    Public Sub New(ar As ArrayList, selID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon
        ' If several items share selID, the last match stays selected; with no match, nothing is
        ' preselected.
        For Each c As ComboObj In ar
            cmbDefinitions.Items.Add(c)
            If c.ID = selID Then cmbDefinitions.SelectedItem = c
        Next
    End Sub

    Private Sub btnSaveExit_Click(sender As Object, e As EventArgs) Handles btnSaveExit.Click
        ' Saving with nothing chosen acts like Cancel and leaves SelectedItem as Nothing.
        If cmbDefinitions.SelectedItem IsNot Nothing Then
            selCBO = DirectCast(cmbDefinitions.SelectedItem, ComboObj)
            DialogResult = DialogResult.OK
        Else
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Public ReadOnly Property SelectedItem As ComboObj
        Get
            Return selCBO
        End Get
    End Property

    Private Sub frmACHSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
