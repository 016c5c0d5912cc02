''' <summary>
''' Takes a plural word, derives its singular with Singular, and lets the user accept it or type a
''' replacement in an InputBox. Select closes with OK only when the final singular is non-empty, and
''' Cancel closes with Cancel.
''' </summary>
Public Class frmPlural

    ''' <summary>
    ''' Holds the accepted singular for the caller to read after an OK result.
    ''' </summary>
    Public SingularText As String = ""

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        If txtPlural.Text <> "" Then
            SingularText = Singular(txtPlural.Text)

            If MsgBox("The singular variant of the word '" + txtPlural.Text + "' was computed to be '" + SingularText + "'." + vbNewLine + vbNewLine + "Do you wish to change this?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Change Singular Version") = MsgBoxResult.Yes Then
                SingularText = InputBox("Please enter the correct singular variant of the word '" + txtPlural.Text + "'.", "Enter Singular Version", SingularText)
            End If

            ' An empty answer, such as from cancelling the InputBox, leaves the dialog open so the
            ' user can retry.
            If SingularText <> "" Then
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            MsgBox("You must enter a something in the textbox, or click 'Cancel' if you wish to cancel.", MsgBoxStyle.Exclamation, "Validation Error")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPlural_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
