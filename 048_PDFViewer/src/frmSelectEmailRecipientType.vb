''' <summary>
''' Dialog for choosing email recipient groups, such as owners and client contacts. Each checkbox
''' enables its own panel. Selecting specific client contacts fills the group combo from the
''' database the first time, and only when ClientID is positive. The Select and Cancel buttons set
''' DialogResult, which closes the dialog when it is shown modally.
''' </summary>
Public Class frmSelectEmailRecipientType
    ''' <summary>
    ''' Zero or less means there is no client, so specific client contacts cannot be chosen and
    ''' groups are never loaded.
    ''' </summary>
    Public ClientID As Integer = 0
    Private Sub frmSelectEmailRecipientType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub chkOwners_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOwners.CheckedChanged
        pnlOwners.Enabled = chkOwners.Checked
    End Sub

    Private Sub chkClientContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClientContacts.CheckedChanged
        pnlClientContacts.Enabled = chkClientContacts.Checked
        ' This is checked on every toggle, so ClientID must be set before the user ticks the box.
        rSelectedClientContacts.Enabled = ClientID > 0
    End Sub

    Private Sub rSelectedClientContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rSelectedClientContacts.CheckedChanged
        cboClientContactTypes.Enabled = rSelectedClientContacts.Checked
        ' An empty combo serves as the not-yet-loaded flag, so a failed load is retried on the
        ' next check.
        If rSelectedClientContacts.Checked And cboClientContactTypes.Items.Count = 0 And ClientID > 0 Then
            LoadClientContactGroups()
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LoadClientContactGroups()
        Dim li As Common_Objects.ListItem = Nothing
        Dim sErr As String = ""
        Dim objDataSet As New DataSet
        Dim dr As DataRow
        cboClientContactTypes.Items.Clear()
        Dim queryString As String = ""
        queryString = "EXEC LoadClientContactGroups " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", 0"
        Globals.DT.SelectFill(queryString, "G", objDataSet, sErr)
        ' On error the combo stays empty after the earlier Clear.
        If sErr <> "" Then
            System.Windows.Forms.MessageBox.Show(sErr, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each dr In objDataSet.Tables("G").Rows
            li = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(dr("GroupName"), 0, True), AlmeVo.xNullFunctions.iNull(dr("GroupID"), 0, True))
            cboClientContactTypes.Items.Add(li)
        Next
        If cboClientContactTypes.Items.Count > 0 Then
            ' Preselecting the first group ensures a selection exists whenever any group loaded.
            cboClientContactTypes.SelectedIndex = 0
        End If
    End Sub

    Private Sub frmSelectEmailRecipientType_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
