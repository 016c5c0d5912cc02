''' <summary>
''' Options of the 1099 all-details report: grouped by vendor (ByVendor) or by client.
''' </summary>
Public Class Frm1099ReportOpts
    Inherits Form

    Private ReadOnly rbByVendor As New RadioButton With {.Text = "By vendor", .Location = New Point(20, 34), .AutoSize = True}
    ''' <summary>
    ''' Starts checked, so ByVendor reads False unless the user picks the vendor option; both
    ''' buttons sit directly on the form, which makes them one exclusive group.
    ''' </summary>
    Private ReadOnly rbByClient As New RadioButton With {.Text = "By client", .Location = New Point(20, 60), .AutoSize = True, .Checked = True}

    Public Sub New()
        Text = "1099 Report Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(260, 126)
        Controls.Add(New Label With {.Text = "Group the report:", .Location = New Point(12, 10), .AutoSize = True})
        ' Each button's DialogResult closes the dialog with that result when it is shown with
        ' ShowDialog; AcceptButton and CancelButton tie them to Enter and Escape.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(92, 92), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(173, 92), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({rbByVendor, rbByClient, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Read after the dialog closes; False means the report is grouped by client.
    ''' </summary>
    Public ReadOnly Property ByVendor As Boolean
        Get
            Return rbByVendor.Checked
        End Get
    End Property
End Class
