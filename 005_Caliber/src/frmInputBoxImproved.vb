''' <summary>
''' Edits a piece of text (such as the check's void-after text), starting from the text given.
''' TextResult holds the text when the dialog closes with OK.
''' </summary>
Public Class frmInputBoxImproved
    Inherits DevExpress.XtraEditors.XtraForm

    Private ReadOnly txtInput As New TextBox With {.Location = New Point(12, 12), .Size = New Size(340, 80), .Multiline = True, .ScrollBars = ScrollBars.Vertical}

    Public Sub New(ByVal startText As String)
        Text = "Enter Text"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(364, 134)
        txtInput.Text = startText
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(196, 100), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(277, 100), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({txtInput, btnOK, btnCancel})
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property TextResult As String
        Get
            Return txtInput.Text
        End Get
    End Property
End Class
