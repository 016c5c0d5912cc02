''' <summary>
''' Asks for a longer text: Title is the window caption, Caption the prompt above the box and
''' TextValue the text, both given and returned (on OK).
''' </summary>
Public Class frmMultiLineInput
    Inherits Form

    Private ReadOnly lblCaption As New Label With {.Location = New Point(12, 9), .Size = New Size(400, 32)}
    ''' <summary>
    ''' Multiline with a vertical scroll bar lets the text run past the box's height.
    ''' </summary>
    Private ReadOnly txtValue As New TextBox With {.Location = New Point(12, 44), .Size = New Size(400, 120), .Multiline = True, .ScrollBars = ScrollBars.Vertical}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(424, 206)
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(256, 174), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(337, 174), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({lblCaption, txtValue, btnOK, btnCancel})
        ' Only Cancel is bound to a key (Esc); with no AcceptButton, Enter adds a line in the box
        ' instead of pressing OK.
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Title is the form's own caption, read and written through Text.
    ''' </summary>
    Public Property Title As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(value As String)
            lblCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The text is returned whatever button closed the form, so the caller tells OK from Cancel
    ''' only by the ShowDialog result.
    ''' </summary>
    Public Property TextValue As String
        Get
            Return txtValue.Text
        End Get
        Set(value As String)
            txtValue.Text = value
        End Set
    End Property
End Class
