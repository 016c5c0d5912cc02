''' <summary>
''' Settings of an auto reconciliation task (frmScheduleItems): on its schedule the task agent
''' fetches the reconciliation file of one client's bank from an SFTP or FTPS host, or from a
''' server folder. The choices are stored as the AutoRec* schedule parameters.
''' </summary>
Public Class frmAutoRecSchedulerSettings
    Inherits ScheduleItemSettingsForm

    Private ReadOnly cmbClient As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cmbBank As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cmbOutputType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly txtHostName As New TextBox
    Private ReadOnly txtUserName As New TextBox
    Private ReadOnly txtPassword As New TextBox With {.UseSystemPasswordChar = True}
    Private ReadOnly txtPort As New TextBox
    Private ReadOnly txtDirectory As New TextBox
    Private ReadOnly txtFileNameConvention As New TextBox

    Public Sub New(si As ScheduleItem)
        ' The base form is given the task type, the title and the notification parameter. The
        ' fields are then laid out through the base's AddField in the order they are added.
        MyBase.New(si, Enums.TaskTypes.AutoRec, "Auto Reconciliation", Enums.SchedulerParamTypes.AutoRecEmailNotification)
        AddField("Client:", cmbClient)
        AddField("Bank:", cmbBank)
        AddField("File location:", cmbOutputType)
        AddField("Host name or folder:", txtHostName)
        AddField("User name:", txtUserName)
        AddField("Password:", txtPassword)
        AddField("Port:", txtPort)
        AddField("Directory:", txtDirectory)
        AddField("File name convention:", txtFileNameConvention)
        ' The ids are those of Enums.ScheduleItemOutputTypes.
        cmbOutputType.Items.Add(New ComboObj(Enums.ScheduleItemOutputTypes.SFTP, "SFTP over SSH"))
        cmbOutputType.Items.Add(New ComboObj(Enums.ScheduleItemOutputTypes.FTPoverSSL, "(FTPS) FTP over TLS with SSL"))
        cmbOutputType.Items.Add(New ComboObj(Enums.ScheduleItemOutputTypes.LocalFile, "Server File Location"))
        ' SFTP is selected before the handler is attached, so SelectedIndexChanged does not run
        ' for this default. The user name, password and port therefore start enabled, which suits
        ' a host choice.
        cmbOutputType.SelectedIndex = 0
        AddHandler cmbOutputType.SelectedIndexChanged, AddressOf cmbOutputType_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The lists are filled before saved values are matched against them. Only active clients are
    ''' offered, so a saved inactive client matches no item and the client list stays unselected. A
    ''' failed bank query shows its message and leaves the bank list empty.
    ''' </summary>
    Protected Overrides Sub LoadParameters()
        For Each cl As Common_Objects.Client In Globals.gCore.Clients
            If cl.IsActive Then cmbClient.Items.Add(New ComboObj(cl.ClientID, cl.Name))
        Next
        Dim ds As New DataSet
        Dim erMsg As String = ""
        If Globals.DT.SelectFill("EXEC LoadBanks", "Banks", ds, erMsg) Then
            For Each dr As DataRow In ds.Tables("Banks").Rows
                cmbBank.Items.Add(New Bank(dr))
            Next
        Else
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

        Dim clientID As String = ParamValue(Enums.SchedulerParamTypes.AutoRecClientID)
        ' Values are compared as text because the parameters are stored as strings. A value that
        ' matches no item leaves the selection as it was.
        For Each cbo As ComboObj In cmbClient.Items
            If cbo.ID.ToString = clientID Then cmbClient.SelectedItem = cbo
        Next
        Dim bankID As String = ParamValue(Enums.SchedulerParamTypes.AutoRecBankID)
        For Each b As Bank In cmbBank.Items
            If b.BankID.ToString = bankID Then cmbBank.SelectedItem = b
        Next
        Dim outputType As String = ParamValue(Enums.SchedulerParamTypes.AutoRecOutputType)
        For Each cbo As ComboObj In cmbOutputType.Items
            ' Setting SelectedItem here fires the handler added in the constructor, so a saved
            ' server-folder choice disables the host-only fields as the form opens. A saved value
            ' that matches no item keeps SFTP.
            If cbo.ID.ToString = outputType Then cmbOutputType.SelectedItem = cbo
        Next
        txtHostName.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecSFTPHostName)
        txtUserName.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecSFTPUserName)
        txtPassword.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecSFTPPassword)
        txtPort.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecSFTPPort)
        txtDirectory.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecSFTPDirectory)
        txtFileNameConvention.Text = ParamValue(Enums.SchedulerParamTypes.AutoRecFileNameConvention)
    End Sub

    ''' <summary>
    ''' A client, a bank and a host (or folder) are needed; a host also needs a user name and
    ''' password, and a missing port becomes 22.
    ''' </summary>
    Protected Overrides Function SaveParameters(ByRef erMsg As String) As Boolean
        ' The output type is read before validation because each branch below depends on it.
        ' DropDownList style and the initial SelectedIndex of 0 keep an item selected.
        Dim outputType As Enums.ScheduleItemOutputTypes = CType(cmbOutputType.SelectedItem, ComboObj).ID
        If cmbClient.SelectedItem Is Nothing Then
            erMsg = "You must select a client before proceeding."
        ElseIf cmbBank.SelectedItem Is Nothing Then
            erMsg = "You must select a bank before proceeding."
        ElseIf txtHostName.Text.Trim = "" Then
            erMsg = If(outputType = Enums.ScheduleItemOutputTypes.LocalFile, "You must enter a server file location before proceeding.", "You must enter a host name before proceeding.")
        ElseIf outputType <> Enums.ScheduleItemOutputTypes.LocalFile AndAlso (txtUserName.Text.Trim = "" OrElse txtPassword.Text.Trim = "") Then
            erMsg = "You must enter a user name and password before proceeding."
        End If
        ' Only the first failing rule is reported, decided by the order of the If chain above.
        If erMsg <> "" Then Return False
        ' For SFTP or FTPS, a port that iNull turns into 0 is written back as 22 before saving, so
        ' both the box and the stored parameter show 22. A server folder keeps the port text as
        ' typed.
        If outputType <> Enums.ScheduleItemOutputTypes.LocalFile AndAlso AlmeVo.xNullFunctions.iNull(txtPort.Text, 0, True) = 0 Then txtPort.Text = "22"

        SetParam(Enums.SchedulerParamTypes.AutoRecClientID, CType(cmbClient.SelectedItem, ComboObj).ID.ToString)
        SetParam(Enums.SchedulerParamTypes.AutoRecBankID, CType(cmbBank.SelectedItem, Bank).BankID.ToString)
        ' The output type is stored as its integer, which is the same text LoadParameters matches
        ' against the ComboObj IDs.
        SetParam(Enums.SchedulerParamTypes.AutoRecOutputType, CInt(outputType).ToString)
        SetParam(Enums.SchedulerParamTypes.AutoRecSFTPHostName, txtHostName.Text.Trim)
        SetParam(Enums.SchedulerParamTypes.AutoRecSFTPUserName, txtUserName.Text.Trim)
        ' Unlike the other text fields, the password is saved untrimmed, so leading or trailing
        ' spaces stay part of it. The validation above still trims it only to test that it is not
        ' blank.
        SetParam(Enums.SchedulerParamTypes.AutoRecSFTPPassword, txtPassword.Text)
        SetParam(Enums.SchedulerParamTypes.AutoRecSFTPPort, txtPort.Text.Trim)
        SetParam(Enums.SchedulerParamTypes.AutoRecSFTPDirectory, txtDirectory.Text.Trim)
        SetParam(Enums.SchedulerParamTypes.AutoRecFileNameConvention, txtFileNameConvention.Text.Trim)
        Return True
    End Function

    ''' <summary>A server folder needs no user name, password or port.</summary>
    Private Sub cmbOutputType_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Only LocalFile disables these fields. The host box stays enabled in both cases because
        ' for LocalFile it holds the server folder.
        Dim isHost As Boolean = CType(cmbOutputType.SelectedItem, ComboObj).ID <> Enums.ScheduleItemOutputTypes.LocalFile
        txtUserName.Enabled = isHost
        txtPassword.Enabled = isHost
        txtPort.Enabled = isHost
    End Sub

End Class
