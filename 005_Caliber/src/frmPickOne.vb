''' <summary>
''' Asks the user to pick one of several options (radio buttons). SelectedOption is the chosen
''' option's number, counting from 1.
''' </summary>
Public Class frmPickOne
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Kept in the order of the options list, so the index plus 1 is SelectedOption.
    ''' </summary>
    Private ReadOnly mOptions As New List(Of RadioButton)

    Public Sub New(ByVal title As String, ByVal prompt As String, ByVal options As List(Of String))
        Text = title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        Controls.Add(New Label With {.Text = prompt, .Location = New Point(12, 12), .AutoSize = True})
        Dim y As Integer = 38
        For Each s As String In options
            ' Count is 0 only for the first button, so the first option starts checked.
            Dim rb As New RadioButton With {.Text = s, .Location = New Point(20, y), .AutoSize = True, .Checked = (mOptions.Count = 0)}
            mOptions.Add(rb)
            Controls.Add(rb)
            y += 26
        Next
        ' For example, three options give y = 38 + 3 × 26 = 116 and a client height of 156.
        ClientSize = New Size(380, y + 40)
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(212, y + 8), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(293, y + 8), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property SelectedOption As Integer
        Get
            ' With no button checked, including an empty options list, FindIndex gives -1 and the
            ' result is 0.
            Return mOptions.FindIndex(Function(rb) rb.Checked) + 1
        End Get
    End Property
End Class
