''' <summary>
''' Shows a payee's mailing address (an employee's, from the invoice's employee list): the name, then
''' the address as its ToString gives it. Closed with OK.
''' </summary>
Public Class frmAddress
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly lblName As New Label With {.Dock = DockStyle.Top, .Height = 24, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
    Private ReadOnly txtAddress As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True}
    Private ReadOnly btnOK As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}

    ''' <summary>The employee whose address is shown.</summary>
    Public ReadOnly Property EmployeeID As Integer

    Public Sub New(ByVal name As String, ByVal address As CommonClasses.Address, ByVal employeeID As Integer)
        Me.EmployeeID = employeeID
        Text = "Address"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 160)
        lblName.Text = name
        txtAddress.Text = If(address Is Nothing, "", address.ToString())
        Controls.AddRange(New Control() {txtAddress, btnOK, lblName})
        AcceptButton = btnOK
    End Sub
End Class
