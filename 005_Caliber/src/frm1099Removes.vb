''' <summary>
''' Shows the 1099 forms that cannot be sent and why. OK leaves them out and sends the rest;
''' Cancel stops the transmission.
''' </summary>
Public Class frm1099Removes
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal reasons As List(Of String))
        Text = "1099 Forms Left Out"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(480, 300)
        Controls.Add(New Label With {.Text = "These forms will not be sent:", .Location = New Point(12, 10), .AutoSize = True})
        Dim lst As New ListBox With {.Location = New Point(12, 30), .Size = New Size(456, 226), .HorizontalScrollbar = True}
        For Each r As String In reasons
            lst.Items.Add(r)
        Next
        Dim btnOK As New Button With {.Text = "Send the rest", .Location = New Point(272, 266), .Size = New Size(115, 23), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(393, 266), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({lst, btnOK, btnCancel})
        CancelButton = btnCancel
    End Sub
End Class
