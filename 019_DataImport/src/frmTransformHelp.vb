''' <summary>
''' The help windows the transform editor (frmTransform) opens: how a regular expression names its
''' groups for the output format, and how the completed output joins the transforms' results.
''' </summary>
Public Class frmRegExHelp
    Inherits Form

    Public Sub New()
        HelpForms.Build(Me, "Regular Expression Help",
            "Name each part to keep with a named group: (?<name>pattern)." & vbCrLf &
            "In the output format, (name) stands for that group's text, trimmed; a group that did not match gives nothing." & vbCrLf & vbCrLf &
            "Example: expression (?<first>\w+) (?<last>\w+), output format (last), (first): ""Ann Lee"" gives ""Lee, Ann"".")
    End Sub
End Class

Public Class frmOutPutHelp
    Inherits Form

    Public Sub New()
        HelpForms.Build(Me, "Completed Output Help",
            "Each transform's result is named after the column it reads plus _Output, e.g. Col1_Output." & vbCrLf &
            "The completed output replaces each such name by that result: with ""AB"" from Col1 and ""12"" from Col2, Col1_Output-Col2_Output gives ""AB-12""." & vbCrLf &
            "The word output alone takes the first transform's result; a blank completed output takes the last one's.")
    End Sub
End Class

Friend Module HelpForms
    ''' <summary>Lays out a help window: the text, read-only, and a Close button.</summary>
    Friend Sub Build(f As Form, title As String, text As String)
        f.Text = title
        f.StartPosition = FormStartPosition.CenterParent
        f.ClientSize = New Size(460, 220)
        Dim txt As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .Text = text}
        Dim btn As New Button With {.Text = "Close", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        f.Controls.Add(txt)
        f.Controls.Add(btn)
        f.CancelButton = btn
    End Sub
End Module
