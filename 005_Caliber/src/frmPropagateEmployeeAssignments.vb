' Presents a dialog for choosing which other clients and which groups of the current client
' employee assignments are propagated to. On load, one checked list gets every client except the
' current one, and another gets the current client's group tree flattened. Six checkbox and radio
' controls share one handler that enables or disables the lists. Save and Cancel only set
' DialogResult.
Imports Common_Objects
Imports CommonClasses
Imports ThemeTools

Public Class frmPropagateEmployeeAssignments
    Private Sub frmPropagateEmployeeAssignments_Load(sender As Object, e As EventArgs) Handles Me.Load

        LoadClients()
        LoadGroups()

    End Sub

    Private Sub LoadClients()
        clstClients.Items.Clear()
        For Each cli As Client In gCore.Clients
            ' Clients are compared by ClientID, so the current client never appears as a choice.
            If cli.ClientID <> gCore.CurrentClient.ClientID Then
                clstClients.Items.Add(cli)
            End If
        Next

    End Sub

    Private Sub LoadGroups()
        clstGroups.Items.Clear()
        LoadGroups(gCore.CurrentClient.Groups)

    End Sub

    ''' <summary>
    ''' Each group is added before its subgroups (depth-first pre-order), so a tree A{B{C}}, D lists
    ''' as A, B, C, D.
    ''' </summary>
    Private Sub LoadGroups(groups As ArrayList)
        For Each gr As Group In groups
            clstGroups.Items.Add(gr)
            If gr.Groups.Count > 0 Then
                LoadGroups(gr.Groups)
            End If
        Next
    End Sub

    Private Sub rSelClients_CheckedChanged(sender As Object, e As EventArgs) Handles rSelClients.CheckedChanged, rAllClients.CheckedChanged, chkPropClients.CheckedChanged, chkPropGroups.CheckedChanged, rSelGroups.CheckedChanged, rAllGroups.CheckedChanged
        ConfigChange()

    End Sub

    Private Sub ConfigChange()
        rAllClients.Enabled = chkPropClients.Checked
        rSelClients.Enabled = chkPropClients.Checked
        ' The list is usable only when propagation is on and the "selected" radio is chosen.
        clstClients.Enabled = chkPropClients.Checked And rSelClients.Checked

        rAllGroups.Enabled = chkPropGroups.Checked
        rSelGroups.Enabled = chkPropGroups.Checked
        clstGroups.Enabled = chkPropGroups.Checked And rSelGroups.Checked
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a form shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPropagateEmployeeAssignments_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
