Imports SharedObjects
Imports ThemeTools

Public Class frmGenClientActivateCode

    ''' <summary>
    ''' The same client gives a different code each day, and Today.ToString follows the machine's
    ''' culture settings, so a different date format also changes the result.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click

        'make sure we have valid data to work with
        If txtClientID.Text = "" Then
            MsgBox("You must first enter a Client ID.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Exit Sub
        End If

        'generate the code
        Dim status As String

        'capture today for show
        status = ENCRYPT64(txtClientID.Text & Today.ToString)
        'reduce to just 5 characters
        txtActivation.Text = status.ToLower.Substring(0, 5)

    End Sub

    Private Sub frmGenClientActivateCode_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        'paint the form
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
