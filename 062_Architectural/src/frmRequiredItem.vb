''' <summary>
''' Adds or edits the text of an architectural stage's required item; RequiredItem holds the
''' item on OK.
''' </summary>
Public Class frmRequiredItem
    Inherits Form

    ''' <summary>
    ''' Accept writes the trimmed text into this item, and RequiredItem returns the same item.
    ''' </summary>
    Private ReadOnly mItem As ArcClasses.ArchitecturalRequiredItem
    Private ReadOnly txtText As New TextBox With {.Location = New Point(12, 30), .Size = New Size(360, 60), .Multiline = True}

    Public Sub New()
        ' Adding an item uses the same setup as editing one, starting from a newly constructed
        ' item.
        Me.New(New ArcClasses.ArchitecturalRequiredItem())
    End Sub

    Public Sub New(ByVal ri As ArcClasses.ArchitecturalRequiredItem)
        mItem = ri
        Text = "Required Item"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(384, 132)
        Controls.Add(New Label With {.Text = "Required item:", .Location = New Point(12, 10), .AutoSize = True})
        txtText.Text = ri.Text
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(216, 98)}
        ' The OK button has no DialogResult of its own, so the dialog stays open until Accept
        ' accepts the text.
        AddHandler btnOK.Click, AddressOf Accept
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(297, 98), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({txtText, btnOK, btnCancel})
        ' Escape runs Cancel, which closes the dialog without changing the item.
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property RequiredItem As ArcClasses.ArchitecturalRequiredItem
        Get
            Return mItem
        End Get
    End Property

    Private Sub Accept(sender As Object, e As EventArgs)
        ' If the text is blank or only spaces, the dialog stays open and the item is not changed.
        If txtText.Text.Trim = "" Then Return
        mItem.Text = txtText.Text.Trim
        ' Changed is set only here, after the text has been stored.
        mItem.Changed = True
        ' Setting DialogResult closes the modal dialog with OK.
        DialogResult = DialogResult.OK
    End Sub
End Class
