''' <summary>
''' The crash dialog CentralErrorHandler shows: what went wrong, with the exception's details when
''' asked for, and whether the program restarts when the dialog closes. OK (Continue, or Restart)
''' answers DialogResult.OK; closing the window answers Cancel.
''' </summary>
Public Class frmErrorWeb
    Inherits System.Windows.Forms.Form

    Private ReadOnly txtDetails As New TextBox
    Private ReadOnly lblMessage As New Label
    Private ReadOnly btnOK As New Button

    Public Sub New(ByVal ex As Exception, ByVal bShowDetails As Boolean, ByVal bWillRestart As Boolean)
        Text = AlmeVo.Globals.gBrandName & " - Error"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(560, If(bShowDetails, 360, 150))

        lblMessage.SetBounds(12, 12, 536, 60)
        lblMessage.Text = "An unexpected error occurred: " & If(ex Is Nothing, "", ex.Message) & vbCrLf & vbCrLf &
            If(bWillRestart, AlmeVo.Globals.gBrandName & " will restart when this window closes.", AlmeVo.Globals.gBrandName & " will not restart by itself.")
        Controls.Add(lblMessage)

        If bShowDetails Then
            txtDetails.Multiline = True
            txtDetails.ReadOnly = True
            txtDetails.ScrollBars = ScrollBars.Both
            txtDetails.WordWrap = False
            txtDetails.SetBounds(12, 80, 536, 230)
            txtDetails.Text = If(ex Is Nothing, "", ex.ToString())
            Controls.Add(txtDetails)
        End If

        btnOK.Text = If(bWillRestart, "Restart", "Continue")
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(ClientSize.Width - 112, ClientSize.Height - 38, 100, 26)
        Controls.Add(btnOK)
        AcceptButton = btnOK
    End Sub

End Class
