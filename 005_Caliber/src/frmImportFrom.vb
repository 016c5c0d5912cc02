' Dialog for choosing an import source: a file or an existing client picked from a combo box. The
' client list is loaded from the database only when the other-client option is first checked. Next
' closes the dialog with OK only once a client is selected in that mode. Choosing the file option
' disables and clears the specific-accounts checkbox.
Imports System
Imports AlmeVo
Public Class frmImportFrom
    ''' <summary>
    ''' Set only after a successful query, so a failed load is retried the next time rOther is
    ''' checked.
    ''' </summary>
    Private bClientsLoaded As Boolean = False
    Private Sub LoadClients()
        Dim objDS As New DataSet
        Dim sCriteria As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadAllClients"
        ' If the query fails, the combo box is left as it was.
        If Globals.DT.SelectFill(sSQL, "Clients", objDS, sCriteria) Then
            bClientsLoaded = True
        cboClients.Items.Clear()
        For Each objRow As DataRow In objDS.Tables("Clients").Rows
            Dim item As New Common_Objects.ListItem(xNullFunctions.sNull(objRow("ClientName")), xNullFunctions.iNull(objRow("ClientID")))
            cboClients.Items.Add(item)

        Next
        End If
    End Sub

    Private Sub rOther_CheckedChanged(sender As Object, e As EventArgs) Handles rOther.CheckedChanged

        ' Unchecking only disables the combo box, so a loaded list and its selection are kept.
        If rOther.Checked And Not bClientsLoaded Then LoadClients()
        cboClients.Enabled = rOther.Checked

    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        If rOther.Checked = True And cboClients.SelectedItem Is Nothing Then

            MsgBox("You must first select an existing Client.  Please try again.", vbExclamation, "Validation Error")
            cboClients.Focus()
            Exit Sub

        End If

        ' Setting DialogResult on a modal dialog closes it and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub frmImportFrom_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub rFile_CheckedChanged(sender As Object, e As EventArgs) Handles rFile.CheckedChanged
        If rFile.Checked Then
            chkSelectSpecificAccounts.Enabled = False
            ' Unchecked as well as disabled, so the option cannot stay on while a file is the
            ' source.
            chkSelectSpecificAccounts.Checked = False
        Else
            chkSelectSpecificAccounts.Enabled = True
        End If
    End Sub
End Class
