Imports DevExpress.XtraEditors

Public Class frmErrorList

    Public Sub New(ByVal Prompt As String, ByVal arErrors As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon
        lblPrompt.Text = Prompt
        ' Every item must be a String, or the loop throws InvalidCastException.
        For Each s As String In arErrors
            lstErrors.Items.Add(s)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Setting DialogResult closes the dialog when it is shown modally.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmErrorList_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
