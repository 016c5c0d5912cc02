''' <summary>
''' Asks where on the client's web site a report goes: the folder (picked in the client's document
''' hierarchy), the title it shows under and whether it is a resale document.
''' </summary>
Public Class frmCaliberWebFolder
    Inherits Form

    ''' <summary>
    ''' The client ID and name are kept to open the folder picker for the same client.
    ''' </summary>
    Private ReadOnly mClientID As Integer
    Private ReadOnly mClientName As String
    Private ReadOnly txtTitle As New TextBox With {.Width = 260}
    Private ReadOnly txtFolder As New TextBox With {.Width = 200, .ReadOnly = True}
    Private ReadOnly chkResale As New CheckBox With {.Text = "Resale document", .AutoSize = True}
    ''' <summary>
    ''' OK starts disabled and is enabled only when the picker returns a folder with a positive
    ''' CategoryID, so the dialog can't close with OK before a folder is chosen.
    ''' </summary>
    Private ReadOnly btnOK As New Button With {.Text = "OK", .Enabled = False}

    ''' <summary>
    ''' WebCategoryID and Folder are set only in btnBrowse_Click, through their backing fields;
    ''' until then they are 0 and empty.
    ''' </summary>
    Public ReadOnly Property WebCategoryID As Integer
    Public ReadOnly Property Folder As String = ""

    Public ReadOnly Property DocumentTitle As String
        Get
            ' The title is trimmed, so leading and trailing spaces never reach the caller.
            Return txtTitle.Text.Trim
        End Get
    End Property

    Public ReadOnly Property Resale As Boolean
        Get
            Return chkResale.Checked
        End Get
    End Property

    Public Sub New(clientID As Integer, clientName As String, title As String)
        mClientID = clientID
        mClientName = clientName
        ' The client name is added to the caption only when it is not empty.
        Text = "Post to Web" & If(clientName <> "", " - " & clientName, "")
        Icon = SharedObjects.Globals.Favicon
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 150)
        txtTitle.Text = title
        Dim btnBrowse As New Button With {.Text = "Folder..."}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        AddHandler btnBrowse.Click, AddressOf btnBrowse_Click
        ' OK only sets DialogResult, which closes the modal dialog; the folder check is already
        ' done by keeping the button disabled.
        AddHandler btnOK.Click, Sub() DialogResult = DialogResult.OK
        Dim grid As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .Padding = New Padding(8)}
        grid.Controls.Add(New Label With {.Text = "Title", .AutoSize = True}, 0, 0)
        grid.Controls.Add(txtTitle, 1, 0)
        ' The title spans the two right columns, so it is as wide as the folder box and its button
        ' together.
        grid.SetColumnSpan(txtTitle, 2)
        grid.Controls.Add(New Label With {.Text = "Folder", .AutoSize = True}, 0, 1)
        grid.Controls.Add(txtFolder, 1, 1)
        grid.Controls.Add(btnBrowse, 2, 1)
        grid.Controls.Add(chkResale, 1, 2)
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        buttons.Controls.Add(btnCancel)
        buttons.Controls.Add(btnOK)
        ' The bottom panel, added after the grid, is docked first, so the filled grid takes only
        ' the space left above the buttons.
        Controls.Add(grid)
        Controls.Add(buttons)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>Picks the folder in the client's document hierarchy; OK needs one.</summary>
    Private Sub btnBrowse_Click(sender As Object, e As EventArgs)
        Using f As New frmSelectClientWebDocumentFolder(mClientID, mClientName)
            ' The pick is dropped unless the picker returns OK and the chosen node carries a
            ' DataRow in its Tag; any other node leaves the earlier choice in place.
            If f.ShowDialog(Me) <> DialogResult.OK OrElse f.tvMain.SelectedNode Is Nothing OrElse Not TypeOf f.tvMain.SelectedNode.Tag Is DataRow Then Return
            Dim row As DataRow = CType(f.tvMain.SelectedNode.Tag, DataRow)
            ' A null CategoryID reads as 0, which leaves OK disabled even though the folder text
            ' is updated.
            _WebCategoryID = AlmeVo.xNullFunctions.iNull(row("CategoryID"), 0, True)
            ' Folder is the node's FullPath, its names from the root down, joined by the tree's
            ' path separator.
            _Folder = f.tvMain.SelectedNode.FullPath
            txtFolder.Text = _Folder
            btnOK.Enabled = _WebCategoryID > 0
        End Using
    End Sub
End Class
