' Lets the user edit the federal and state tax ID text boxes through a modal input dialog, seeded
' with the box's current trimmed text and the form's shared bReadOnly flag.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Partial Public Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnEditEIN_Click(sender As System.Object, e As System.EventArgs) Handles btnEditEIN.Click
        Dim oForm As New Common_Objects.frmCaliberInputBox("Federal Tax ID", "Enter Federal Tax ID Number:", Me.txtEIN.Text.Trim, bReadOnly, 0)
        ' Any result other than OK leaves the text box unchanged.
        If oForm.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        Me.txtEIN.Text = oForm.ReturnVal

    End Sub

    Private Sub btnEditStateTaxID_Click(sender As System.Object, e As System.EventArgs) Handles btnEditStateTaxID.Click
        ' Same flow as the federal ID, but passes 40 instead of 0 as the last argument.
        Dim oForm As New Common_Objects.frmCaliberInputBox("State Tax ID", "Enter State Tax ID Number:", Me.txtStateTaxID.Text.Trim, bReadOnly, 40)
        If oForm.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        Me.txtStateTaxID.Text = oForm.ReturnVal

    End Sub


End Class
