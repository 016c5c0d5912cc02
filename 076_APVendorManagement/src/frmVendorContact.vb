''' <summary>
''' The dialog the vendor control opens to add, edit or view a vendor contact. The control fills the
''' fields, reads them back when OK closes it, and opens it read-only to view the primary contact.
''' </summary>
Public Class frmVendorContact

    Public Sub New(Optional ByVal ViewOnly As Boolean = False)
        InitializeComponent()
        If ViewOnly Then
            For Each t As TextBox In New TextBox() {txtName, txtTitle, txtPhone, txtMobile, txtFax, txtEmail, txtUserID, txtPassword}
                t.ReadOnly = True
            Next
            chkIsPrimary.Enabled = False
            btnOK.Visible = False
            btnCancel.Text = "Close"
        End If
    End Sub

End Class
