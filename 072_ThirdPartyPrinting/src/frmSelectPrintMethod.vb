''' <summary>
''' Asks whether to print locally or to a third-party printer, and reports the answer through
''' DialogResult: Yes for the third-party printer, No for local.
''' </summary>
Public Class frmSelectPrintMethod
    Private PrinterName As String
    Sub New(ByVal pName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        PrinterName = pName
        ' An empty printer name falls back to generic wording, here and on the button.
        Me.Label1.Text = "Do you want to print this to your local printer or send this to " & IIf(pName <> "", pName, "your designated 3rd-party printer") & "?"
        Me.btn3rdParty.Text = IIf(pName <> "", pName, "3rd-Party Printer")
    End Sub

    Private Sub btn3rdParty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3rdParty.Click
        ' When the form is shown with ShowDialog, setting this closes it and returns the value to
        ' the caller.
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocal.Click
        Me.DialogResult = DialogResult.No
    End Sub
End Class
