''' <summary>
''' Lists the checks just printed (the three lists run parallel by index) so the user can tick
''' those to print again. SelectedIndeces holds one Boolean per payment, in list order.
''' </summary>
Public Class frmCheckReprints
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly clbChecks As New CheckedListBox With {.Location = New Point(12, 30), .Size = New Size(400, 200), .CheckOnClick = True}

    Public Sub New(ByVal alPayments As ArrayList, ByVal alAccounts As ArrayList, ByVal alClientAccounts As ArrayList)
        Text = "Reprint Checks"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(424, 274)
        Controls.Add(New Label With {.Text = "Check the checks to print again:", .Location = New Point(12, 10), .AutoSize = True})
        For Each p As APClasses.Payment In alPayments
            clbChecks.Items.Add(p.CheckNumber & "  " & p.PayeeName & "  " & p.Amount.ToString("C"), True)
        Next
        Dim btnOK As New Button With {.Text = "Reprint", .Location = New Point(256, 240), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(337, 240), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({clbChecks, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property SelectedIndeces As ArrayList
        Get
            Dim al As New ArrayList
            For i As Integer = 0 To clbChecks.Items.Count - 1
                al.Add(clbChecks.GetItemChecked(i))
            Next
            Return al
        End Get
    End Property
End Class
