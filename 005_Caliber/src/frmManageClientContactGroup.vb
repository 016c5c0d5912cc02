' Shows the contact groups of a client picked in a combo box and lets the user create, edit or
' soft-delete them, or copy the selected group to all clients or to checked clients. On load, the
' combo and the checked client list are both filled from Globals.gCore.Clients, and the client
' passed to the constructor is preselected. Choosing a client runs LoadGroups, which rebuilds the
' group list from a stored procedure. Choosing a group enables the edit, delete and propagation
' toolbar items and renames the two propagation options. Each successful create, edit or delete
' sets ReloadRequired so the caller can refresh after the dialog closes.
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports SharedObjects

Public Class frmManageClientContactGroup
    ''' <summary>
    ''' Starts False and is only ever set to True here, after a successful save or delete; callers
    ''' read it once the form is closed.
    ''' </summary>
    Public Property ReloadRequired As Boolean = False
    ''' <summary>
    ''' Client to preselect when the combo is filled; an ID that matches no client leaves the combo
    ''' empty, so no groups load.
    ''' </summary>
    Private mClientID As Int32

    Public Sub New(clientId As Int32)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        Me.mClientID = clientId
    End Sub

    Private Sub frmManageClientContactGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadClients()
    End Sub

    ''' <summary>
    ''' Both controls get the same Client objects in the same order, and the combo's text editor is
    ''' disabled so only listed clients can be picked.
    ''' </summary>
    Private Sub LoadClients()
        Dim selClient As Client = Nothing

        cboClients.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cboClients.Properties.Items.Clear()
        clstClients.Items.Clear()

        For Each kClient As Client In Globals.gCore.Clients
            ' If several clients share the ID, the last one found is the one selected.
            If kClient.ClientID = Me.mClientID Then selClient = kClient
            cboClients.Properties.Items.Add(kClient)
            clstClients.Items.Add(kClient)
        Next

        ' Setting SelectedItem raises cboClients_SelectedValueChanged, which loads that client's
        ' groups; with no match the group list stays empty.
        If Not selClient Is Nothing Then cboClients.SelectedItem = selClient
    End Sub

    Private Sub cboClients_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboClients.SelectedValueChanged
        If Not cboClients.SelectedItem Is Nothing Then
            LoadGroups()
        End If
    End Sub

    ''' <summary>
    ''' The list is cleared first, so a failed load leaves it empty rather than showing the previous
    ''' client's groups.
    ''' </summary>
    Private Sub LoadGroups()
        Dim selClient As Client
        Dim sError As String
        Dim ds As DataSet
        Dim xG As ContactGroup
        Dim sSQL As String

        lstGroups.Items.Clear()
        If Not cboClients.SelectedItem Is Nothing Then
            selClient = cboClients.SelectedItem
            sError = ""
            ds = New DataSet
            sSQL = ""
            sSQL = "EXEC LoadClientContactGroups " & AlmeVo.xNullFunctions.iNull(selClient.ClientID, 1) & ", " & AlmeVo.xNullFunctions.iNull(selClient.DivisionID, 1)

            ' On failure a message appears only when error text came back; the table name "G" must
            ' match the one read below.
            If Not Globals.DT.SelectFill(sSQL, "G", ds, sError) Then
                If Not sError = "" Then MsgBox(sError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Loading Error")
            Else

                For Each dr As DataRow In ds.Tables("G").Rows
                    xG = New ContactGroup(dr)
                    lstGroups.Items.Add(xG)
                Next

            End If

        End If
    End Sub

    ''' <summary>
    ''' Enabling the edit and delete items only when a group is selected matters, because their
    ''' handlers read SelectedItem without a null check. For a group named Board the options read
    ''' "'Board' to all clients" and "'Board' to selected clients"; with no selection the generic
    ''' phrase is used.
    ''' </summary>
    Private Sub lstbGroups_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstGroups.SelectedValueChanged
        Dim description = "client contact group"

        tsbEdit.Enabled = (Not (lstGroups.SelectedItem Is Nothing))
        tsbDelete.Enabled = (Not (lstGroups.SelectedItem Is Nothing))
        tsbPropOptions.Enabled = (Not (lstGroups.SelectedItem Is Nothing))

        If Not (lstGroups.SelectedItem Is Nothing) Then
            description = CType(lstGroups.SelectedItem, ContactGroup).GroupName
        End If

        rgOptions.Properties.Items(0).Description = "'" & description & "' to all clients"
        rgOptions.Properties.Items(1).Description = "'" & description & "' to selected clients"
    End Sub

    ''' <summary>
    ''' The dialog opens blank; a name that is empty or only spaces is dropped without a message.
    ''' </summary>
    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim frmG As New frmContactGroup
        Dim sNewGroup As String
        Dim bArcCommittee As Boolean
        Dim bIncludeInBeneficialOwnerFilings As Boolean
        Dim sError As String
        Dim xG As ContactGroup
        Dim xC As Client

        frmG.GroupName = ""
        frmG.ArcCommittee = False
        frmG.IncludeInBeneficialOwnerFilings = False

        sNewGroup = ""

        bArcCommittee = False
        bIncludeInBeneficialOwnerFilings = False

        If frmG.ShowDialog = Windows.Forms.DialogResult.OK Then

            sNewGroup = frmG.GroupName
            bArcCommittee = frmG.ArcCommittee
            bIncludeInBeneficialOwnerFilings = frmG.IncludeInBeneficialOwnerFilings

            If Not sNewGroup.Trim = "" Then
                sError = ""
                xC = cboClients.SelectedItem
                ' With no client selected nothing is saved.
                If xC Is Nothing Then Exit Sub

                'check for duplicates
                For Each xItem In lstGroups.Items
                    ' Names are lowercased but not trimmed, so "Board" and "board " count as
                    ' different groups.
                    If CType(xItem, ContactGroup).GroupName.ToLower = sNewGroup.ToLower Then
                        MsgBox("This Contact Group already exists.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Duplicate Entry")
                        Exit Sub
                    End If
                Next

                xG = New ContactGroup
                xG.GroupName = sNewGroup
                xG.ClientID = xC.ClientID
                xG.ArcCommittee = bArcCommittee
                xG.IncludeInBeneficialOwnerFilings = bIncludeInBeneficialOwnerFilings

                If Not xG.Save(sError) Then
                    MsgBox(sError, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Else
                    ' Adding and selecting the new group fires the selection handler, which
                    ' enables the edit, delete and propagation items.
                    lstGroups.Items.Add(xG)
                    lstGroups.SelectedItem = xG
                    ReloadRequired = True

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Any dialog result other than Cancel goes on to the save checks.
    ''' </summary>
    Private Sub tsbEdit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEdit.ItemClick
        Dim frmG As New frmContactGroup
        Dim xG As ContactGroup
        Dim sPrevGroup As String
        Dim sNewGroup As String
        Dim sError As String
        Dim bDoEdit As Boolean

        xG = lstGroups.SelectedItem
        sPrevGroup = xG.GroupName
        bDoEdit = False

        frmG.GroupName = xG.GroupName
        frmG.ArcCommittee = xG.ArcCommittee
        frmG.IncludeInBeneficialOwnerFilings = xG.IncludeInBeneficialOwnerFilings

        If Not frmG.ShowDialog = Windows.Forms.DialogResult.Cancel Then

            ' Flags are compared before being copied, so bDoEdit reflects only real changes.
            If Not xG.ArcCommittee = frmG.ArcCommittee Then
                bDoEdit = True
            End If

            If Not xG.IncludeInBeneficialOwnerFilings = frmG.IncludeInBeneficialOwnerFilings Then
                bDoEdit = True
            End If

            sNewGroup = frmG.GroupName
            sError = ""

            ' A save needs a non-blank name that either differs from the old one ignoring case or
            ' comes with a changed flag. A change only in letter case is not saved unless a flag also changed.
            If Not sNewGroup.Trim = "" And (Not sNewGroup.Trim.ToLower = sPrevGroup.Trim.ToLower Or bDoEdit) Then

                'check for duplicates
                For Each xItem As ContactGroup In lstGroups.Items
                    ' The group being edited is skipped, so renaming Board to BOARD while toggling
                    ' a flag does not collide with itself.
                    If xItem.GroupName.ToLower = sNewGroup.ToLower And Not xItem Is xG Then
                        MsgBox("This Contact Group already exists.  Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Duplicate Entry")
                        Exit Sub
                    End If
                Next

                xG.ArcCommittee = frmG.ArcCommittee
                xG.IncludeInBeneficialOwnerFilings = frmG.IncludeInBeneficialOwnerFilings
                ' The name is stored as typed, untrimmed.
                xG.GroupName = sNewGroup

                If Not xG.Save(sError) Then
                    MsgBox(sError, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Else
                    ' Removing and re-adding moves the edited group to the end of the list and
                    ' redraws it with its new name.
                    lstGroups.Items.Remove(xG)
                    lstGroups.Items.Add(xG)
                    lstGroups.SelectedItem = xG
                    ReloadRequired = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletion is a soft delete: the group row and then its contact links get IsDeleted = 1 with
    ''' the current user and time.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick
        If MsgBox("Are you sure you want to delete this client contact group?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            Dim sError As String = ""
            Dim xG As ContactGroup = lstGroups.SelectedItem
            Dim sSQL As String = ""
            sSQL = "UPDATE ContactGroups SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE GroupID = " & AlmeVo.xNullFunctions.iNull(xG.ContactGroupID)
            Globals.DT.ExecuteSQL(sSQL, sError)
            ' If the group update fails, the links and the list are left alone; sError is
            ' therefore still empty when the second update runs.
            If Not sError = "" Then
                MsgBox(sError, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sSQL = "UPDATE LinkContactToContactGroup SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID) & " WHERE ContactGroupID = " & AlmeVo.xNullFunctions.iNull(xG.ContactGroupID)
            Globals.DT.ExecuteSQL(sSQL, sError)
            ' A failure on the links only shows a message; the group is still removed from the
            ' list and ReloadRequired is set.
            If Not sError = "" Then MsgBox(sError, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)

            lstGroups.Items.Remove(xG)

            ReloadRequired = True
        End If
    End Sub

    ''' <summary>
    ''' Toggling this item is the only way to enable or disable the propagation options box.
    ''' </summary>
    Private Sub tsbPropOptions_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbPropOptions.CheckedChanged
        If tsbPropOptions.Checked Then
            tsbPropOptions.Caption = "Disable Propagation Options"
            gOptions.Enabled = True
        Else
            tsbPropOptions.Caption = "Enable Propagation Options"
            gOptions.Enabled = False
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closing always reports Cancel; whether anything changed is read from ReloadRequired
        ' instead.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Collects the target client IDs, then calls PropagateClientContactGroup once per client with
    ''' the selected group's name, both flags and the current user ID.
    ''' </summary>
    Private Sub btnPropagate_Click(sender As Object, e As EventArgs) Handles btnPropagate.Click
        Dim arClientIDs As New ArrayList
        Dim sError As String
        Dim sGroupName As String
        Dim bArcCommittee As Boolean
        Dim bIncludeInBeneficialOwnerFilings As Boolean

        If lstGroups.SelectedItem Is Nothing Then Exit Sub

        ' Option 0 takes every client in the list, and any other option takes only the checked
        ' ones; the current client is included if it is among them.
        If rgOptions.SelectedIndex = 0 Then
            'propagate to all clients
            For Each xItem In clstClients.Items
                ' Only entries that are CheckedListBoxItem count; each one's Value holds a Client
                ' added in LoadClients.
                If TypeOf xItem Is DevExpress.XtraEditors.Controls.CheckedListBoxItem Then
                    arClientIDs.Add((CType(CType(xItem, DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value, Client).ClientID))
                End If
            Next

        Else
            'propagate to selected clients
            For Each xItem In clstClients.CheckedItems
                arClientIDs.Add((CType(CType(xItem, DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value, Client).ClientID))
            Next

        End If

        sError = ""
        ' The name is taken from the item's ToString, not from GroupName.
        sGroupName = lstGroups.SelectedItem.ToString
        bArcCommittee = CType(lstGroups.SelectedItem, ContactGroup).ArcCommittee
        bIncludeInBeneficialOwnerFilings = CType(lstGroups.SelectedItem, ContactGroup).IncludeInBeneficialOwnerFilings

        ' With no target clients nothing is called, yet the completion message still appears.
        If arClientIDs.Count > 0 Then

            For Each xID As Integer In arClientIDs
                Dim ar = New ArrayList From {
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, xID, "@ClientID", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, sGroupName, "@GroupName", ParameterDirection.Input, 200),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, bArcCommittee, "@ArcCommittee", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, bIncludeInBeneficialOwnerFilings, "@IncludeInBeneficialOwnerFilings", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input)
                    }

                ' The name is sent as VarChar sized 200. At the first failure the error is shown
                ' and the loop stops, so clients handled earlier keep their copy and later ones
                ' get none.
                If Not Globals.DT.ExecuteSP("[PropagateClientContactGroup]", ar.ToArray(GetType(OleDb.OleDbParameter)), sError) Then
                    MsgBox(sError, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                    Exit Sub

                End If
            Next

        End If

        MsgBox("Propogation process complete.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
    End Sub

    ''' <summary>
    ''' The checked list is usable only for the "selected clients" option; under option 0 any checks
    ''' stay but are ignored.
    ''' </summary>
    Private Sub rgOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgOptions.SelectedIndexChanged
        If rgOptions.SelectedIndex = 1 Then
            clstClients.Enabled = True

        Else
            clstClients.Enabled = False

        End If
    End Sub

End Class
