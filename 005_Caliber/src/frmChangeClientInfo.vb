''' <summary>
''' Edits a client's name, code, tax IDs, type, main module, unit limit, cost center and
''' active/training flags. Opened with a client, LoadForm fills the fields from it; opened with a
''' main module, it takes a new client's details (active, no type yet, empty employee assignments).
''' On OK the caller reads the values back from the properties and saves the client itself. The
''' type list holds the client's own type; the employee assignments are passed through unchanged.
''' </summary>
Public Class frmChangeClientInfo
    Inherits Form

    ''' <summary>
    ''' This is Nothing when the form is for a new client; LoadForm, CaliberMainModule and
    ''' EmployeeAssignments each test for that.
    ''' </summary>
    Private ReadOnly mClient As Client
    Private ReadOnly txtName As New TextBox With {.Width = 260}
    Private ReadOnly txtCode As New TextBox With {.Width = 260}
    Private ReadOnly txtEIN As New TextBox With {.Width = 260}
    Private ReadOnly txtStateTaxID As New TextBox With {.Width = 260}
    Private ReadOnly cboType As New ComboBox With {.Width = 260, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cboMainModule As New ComboBox With {.Width = 260, .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' The Maximum is raised so any non-negative stored limit fits and the CInt in MaxUnits cannot
    ''' overflow. The default Minimum stays 0, which is why LoadForm clamps negative values.
    ''' </summary>
    Private ReadOnly nudMaxUnits As New NumericUpDown With {.Width = 120, .Maximum = Integer.MaxValue}
    Private ReadOnly chkActive As New CheckBox With {.Text = "Active", .AutoSize = True}
    Private ReadOnly chkTraining As New CheckBox With {.Text = "Training client", .AutoSize = True}
    Private ReadOnly chkForceCostCenters As New CheckBox With {.Text = "Force cost centers", .AutoSize = True}
    ''' <summary>
    ''' This holds the main module for a new client. It stays at the enum default when the form
    ''' edits an existing client.
    ''' </summary>
    Private ReadOnly mNewModule As Enums.CaliberMainModules
    Friend WithEvents btnOK As New Button With {.Text = "OK"}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal clnt As Client)
        mClient = clnt
        Text = "Change Client Information"
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        Dim grid As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        ' Strings become labels and controls are added as they are. With two columns, each label
        ' sits beside its control, and the empty strings give the check boxes a blank label cell.
        For Each pair In New Object() {"Name", txtName, "Code", txtCode, "EIN", txtEIN, "State tax ID", txtStateTaxID, "Type", cboType,
                                       "Main module", cboMainModule, "Max units", nudMaxUnits, "", chkActive, "", chkTraining, "", chkForceCostCenters}
            If TypeOf pair Is String Then
                grid.Controls.Add(New Label With {.Text = CStr(pair), .AutoSize = True, .Anchor = AnchorStyles.Left})
            Else
                grid.Controls.Add(CType(pair, Control))
            End If
        Next
        Dim bottom As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        ' A blank label fills the first column so the button panel lands in the second, under the
        ' inputs.
        grid.Controls.Add(New Label)
        grid.Controls.Add(bottom)
        Controls.Add(grid)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
        ' Every module except NONE is listed, and the Contains check drops enum members that share
        ' a value.
        For Each m As Enums.CaliberMainModules In [Enum].GetValues(GetType(Enums.CaliberMainModules))
            If m <> Enums.CaliberMainModules.NONE AndAlso Not cboMainModule.Items.Contains(m) Then cboMainModule.Items.Add(m)
        Next
    End Sub

    ''' <summary>A new client: the fields start empty, the main module at the one given.</summary>
    Public Sub New(ByVal mainModule As Enums.CaliberMainModules)
        ' The cast selects the Client overload, so a new client gets the same layout with mClient
        ' left as Nothing.
        Me.New(CType(Nothing, Client))
        mNewModule = mainModule
    End Sub

    ''' <summary>Fills the fields from the client given to the constructor.</summary>
    Public Sub LoadForm()
        ' The cost-center choice is shown only for a new client. For an existing client it stays
        ' hidden and unchecked, so ForceCostCenters returns False.
        chkForceCostCenters.Visible = mClient Is Nothing
        If mClient Is Nothing Then
            ' A new client gets only the module and the active flag set. The type list stays
            ' empty, so ClientType returns Nothing.
            cboMainModule.SelectedItem = mNewModule
            chkActive.Checked = True
            Return
        End If
        txtName.Text = mClient.Name
        txtCode.Text = mClient.Code
        txtEIN.Text = mClient.EIN
        txtStateTaxID.Text = mClient.StateTaxID
        ' The type list is rebuilt with the client's current type as its only entry. The user
        ' cannot choose another type here, and ClientType returns that entry.
        cboType.Items.Clear()
        cboType.Items.Add(New ListItem With {.Text = mClient.ClientTypeText, .Value = mClient.ClientTypeID})
        cboType.SelectedIndex = 0
        cboMainModule.SelectedItem = mClient.MainModule
        ' The value is clamped at 0 because setting it below the box's minimum of 0 throws. A
        ' stored -1 is shown and returned as 0.
        nudMaxUnits.Value = Math.Max(0, mClient.MaxUnits)
        chkActive.Checked = mClient.IsActive
        chkTraining.Checked = mClient.IsTrainingClient
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only the name is required. Without one, OK shows the message and the dialog stays open,
        ' since DialogResult is set only after this check.
        If txtName.Text.Trim = "" Then
            MsgBox("The client must have a name.", MsgBoxStyle.Information, Globals.gBrandName)
            Return
        End If
        DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property ClientName As String
        Get
            Return txtName.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ClientCode As String
        Get
            Return txtCode.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ClientEIN As String
        Get
            Return txtEIN.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ClientStateTaxID As String
        Get
            Return txtStateTaxID.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ClientType As ListItem
        Get
            Return TryCast(cboType.SelectedItem, ListItem)
        End Get
    End Property
    Public ReadOnly Property CaliberMainModule As Enums.CaliberMainModules
        Get
            ' With no selection, the starting module is returned. For example, a client whose
            ' module is NONE, which the list leaves out, gets NONE back.
            If cboMainModule.SelectedItem Is Nothing Then Return If(mClient Is Nothing, mNewModule, mClient.MainModule)
            Return CType(cboMainModule.SelectedItem, Enums.CaliberMainModules)
        End Get
    End Property
    Public ReadOnly Property ClientActive As Boolean
        Get
            Return chkActive.Checked
        End Get
    End Property
    Public ReadOnly Property IsTrainingClient As Boolean
        Get
            Return chkTraining.Checked
        End Get
    End Property
    Public ReadOnly Property MaxUnits As Integer
        Get
            Return CInt(nudMaxUnits.Value)
        End Get
    End Property
    Public ReadOnly Property EmployeeAssignments As EmployeeAssignmentsToObject
        Get
            ' A new client gets a fresh assignments object for the client type with ID 0, built
            ' anew on each read.
            If mClient Is Nothing Then Return New EmployeeAssignmentsToObject(Enums.ObjectTypes.Client, 0)
            Return mClient.EmployeeAssignments
        End Get
    End Property
    ''' <summary>For a new client: whether its entries must carry a cost center.</summary>
    Public ReadOnly Property ForceCostCenters As Boolean
        Get
            Return chkForceCostCenters.Checked
        End Get
    End Property
End Class
