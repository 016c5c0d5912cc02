' Two dialogs collect login details. The base form lays out caption and text box rows in a
' two-column table above OK and Cancel buttons, and fills the boxes from a NetworkCredential if
' one is given. Reading CreatedCredentials builds a new NetworkCredential from whatever the boxes
' hold at that moment. The proxy form reuses AddRow to append an address row and wraps the base
' credentials in a WebProxy.
Imports System.Net

Namespace CaliberData
    ''' <summary>
    ''' Asks for the domain, user name and password that the web server wants (HTTP 401). OK
    ''' leaves them in CreatedCredentials.
    ''' </summary>
    Public Class frmNetworkCredentials
        Inherits Form

        Protected ReadOnly txtDomain As New TextBox With {.Dock = DockStyle.Fill}
        Protected ReadOnly txtUserName As New TextBox With {.Dock = DockStyle.Fill}
        Protected ReadOnly txtPassword As New TextBox With {.Dock = DockStyle.Fill, .UseSystemPasswordChar = True}
        ''' <summary>
        ''' The first column is a fixed 110 pixels for captions and the second takes the rest. With
        ''' two columns, each AddRow call fills exactly one row, in call order.
        ''' </summary>
        Protected ReadOnly grid As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}

        Public Sub New(ByVal nc As NetworkCredential)
            Text = "Network Credentials"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(360, 170)
            grid.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
            grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            AddRow("Domain:", txtDomain)
            AddRow("User name:", txtUserName)
            AddRow("Password:", txtPassword)
            ' The buttons close the modal dialog with their DialogResult, so they need no click
            ' handlers.
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            ' With right-to-left flow the first control added sits at the far right, so Cancel
            ' ends up right of OK.
            buttons.Controls.AddRange(New Control() {cancel, ok})
            Controls.Add(grid)
            ' The buttons are added last, so they dock to the bottom first and the Fill grid gets
            ' only the space above them.
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
            ' A Nothing credential leaves all three boxes empty.
            If nc IsNot Nothing Then
                txtDomain.Text = nc.Domain
                txtUserName.Text = nc.UserName
                txtPassword.Text = nc.Password
            End If
        End Sub

        Protected Sub AddRow(ByVal caption As String, ByVal editor As Control)
            grid.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
            grid.Controls.Add(editor)
        End Sub

        Public ReadOnly Property CreatedCredentials() As NetworkCredential
            Get
                ' The NetworkCredential constructor takes the user name, then the password, then
                ' the domain.
                Return New NetworkCredential(txtUserName.Text, txtPassword.Text, txtDomain.Text)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Asks for the proxy server and the credentials it wants (HTTP 407). OK leaves a WebProxy
    ''' with them in CreatedCredentials.
    ''' </summary>
    Public Class frmProxyCredentials
        Inherits frmNetworkCredentials

        Private ReadOnly txtAddress As New TextBox With {.Dock = DockStyle.Fill}

        Public Sub New(ByVal proxy As WebProxy, ByVal nc As NetworkCredential)
            MyBase.New(nc)
            Text = "Proxy Credentials"
            ClientSize = New Size(360, 200)
            AddRow("Proxy address:", txtAddress)
            ' The address row comes after the three credential rows because the base constructor
            ' has already added those.
            If proxy IsNot Nothing AndAlso proxy.Address IsNot Nothing Then txtAddress.Text = proxy.Address.ToString()
        End Sub

        ''' <summary>
        ''' Shadows, not Overrides: a caller holding this form as frmNetworkCredentials gets only
        ''' the NetworkCredential, not the WebProxy.
        ''' </summary>
        Public Shadows ReadOnly Property CreatedCredentials() As WebProxy
            Get
                ' The text is trimmed so spaces around it do not end up in the proxy address.
                Dim p As New WebProxy(txtAddress.Text.Trim())
                p.Credentials = MyBase.CreatedCredentials
                Return p
            End Get
        End Property
    End Class
End Namespace
