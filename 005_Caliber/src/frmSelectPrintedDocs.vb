' Turns the rows of dt into checkable items when the form loads, so the caller must set dt before
' showing the form. The list is enabled only while rSelected is on. In that mode OK refuses to
' close until something is checked. After an OK result, the caller reads rAll or rSelected, plus
' the Value of each checked item.
Imports AlmeVo.xNullFunctions

''' <summary>
''' Lists the archived copies of a document (rows of GetPreviouslyPrintedDocID: PDocID, DisplayName,
''' DateCreated) so the user can resend all of them (rAll) or only the checked ones.
''' Each item of clstRecipients is a ListItem whose Value is the PDocID.
''' </summary>
Public Class frmSelectPrintedDocs
    Inherits Form

    ''' <summary>
    ''' Must be set before Load runs; Nothing leaves the list empty.
    ''' </summary>
    Public dt As DataTable
    Public docType As Integer

    Friend WithEvents clstRecipients As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Friend WithEvents rAll As New RadioButton With {.Text = "Resend all", .Checked = True, .AutoSize = True}
    Friend WithEvents rSelected As New RadioButton With {.Text = "Resend the checked ones", .AutoSize = True}
    ''' <summary>
    ''' OK carries DialogResult.OK, so clicking it closes the form unless its Click handler resets
    ''' the result to None.
    ''' </summary>
    Friend WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Select Documents to Resend"
        Size = New Size(460, 360)
        StartPosition = FormStartPosition.CenterParent
        Dim top As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        top.Controls.AddRange(New Control() {rAll, rSelected})
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        ' The Fill-docked list is added first, so the top and bottom panels, added later, dock
        ' first and the list takes the space that remains.
        Controls.Add(clstRecipients)
        Controls.Add(top)
        Controls.Add(bottom)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmSelectPrintedDocs_Load(sender As Object, e As EventArgs) Handles Me.Load
        clstRecipients.Items.Clear()
        If dt Is Nothing Then Return
        For Each dr As DataRow In dt.Rows
            Dim created As Date = dNull(dr("DateCreated"), 0, True)
            ' Each item's Text joins the short date, the short time and DisplayName, and its Value
            ' is the PDocID the caller acts on.
            clstRecipients.Items.Add(New ListItem With {.Text = created.ToShortDateString & " " & created.ToShortTimeString & " - " & sNull(dr("DisplayName"), 0, True), .Value = iNull(dr("PDocID"), 0, True)})
        Next
        ' rAll starts checked, so the list starts disabled; rSelected_CheckedChanged keeps it in
        ' step afterwards.
        clstRecipients.Enabled = rSelected.Checked
    End Sub

    Private Sub rSelected_CheckedChanged(sender As Object, e As EventArgs) Handles rSelected.CheckedChanged
        clstRecipients.Enabled = rSelected.Checked
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If rSelected.Checked AndAlso clstRecipients.CheckedItems.Count = 0 Then
            MsgBox("You have not checked a document to resend.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' Setting None cancels the close the button's DialogResult would cause, so the form
            ' stays open.
            DialogResult = DialogResult.None
        End If
    End Sub
End Class
