''' <summary>
''' Warns that the listed items (letters or documents) will be affected and asks to go on:
''' OK to continue, Cancel to stop.
''' </summary>
Public Class frmListWarning
    Inherits Form

    Private ReadOnly lstItems As New ListBox With {.Dock = DockStyle.Fill}

    Public Sub New(ByVal items As IEnumerable(Of ComboObj))
        Text = "Warning"
        Size = New Size(460, 320)
        StartPosition = FormStartPosition.CenterParent
        Dim lbl As New Label With {.Dock = DockStyle.Top, .Height = 40, .Text = "The following items are linked to this record and will be affected. Do you want to continue?"}
        Dim btnOK As New Button With {.Text = "Continue", .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(lstItems)
        Controls.Add(lbl)
        Controls.Add(bottom)
        AcceptButton = btnOK
        CancelButton = btnCancel
        For Each item As ComboObj In items
            lstItems.Items.Add(item)
        Next
    End Sub
End Class
