''' <summary>
''' The dialog that asks for one line of text: the message above a text box, with OK and Cancel.
''' ShowDialog gives OK with the typed text in txtValue, or Cancel.
''' </summary>
Public Class kwInputBox
    Inherits Form

    Public WithEvents lblMessage As Label
    Public WithEvents txtValue As TextBox
    Public WithEvents btnOK As Button
    Public WithEvents btnCancel As Button

    Public Sub New()
        MyBase.New()
        lblMessage = New Label With {.Location = New Point(12, 9), .Size = New Size(330, 40)}
        txtValue = New TextBox With {.Location = New Point(12, 52), .Size = New Size(330, 20)}
        btnOK = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(186, 84), .Size = New Size(75, 23)}
        btnCancel = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(267, 84), .Size = New Size(75, 23)}
        ClientSize = New Size(354, 117)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {lblMessage, txtValue, btnOK, btnCancel})
    End Sub

    Public Sub New(ByVal message As String, ByVal title As String, ByVal defaultValue As String)
        Me.New()
        lblMessage.Text = message
        Text = title
        txtValue.Text = defaultValue
    End Sub

    ''' <summary>The text typed in the box.</summary>
    Public ReadOnly Property Value As String
        Get
            Return txtValue.Text
        End Get
    End Property
End Class
