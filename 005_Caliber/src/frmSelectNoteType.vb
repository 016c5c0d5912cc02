' Shows a modal choice between two note types, picked with radio buttons. The select button ends
' the dialog with OK and the close button with Cancel. The caller then reads SelectedNoteType.
Imports AlmeVo.Enums

Public Class frmSelectNoteType

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property SelectedNoteType As AlmeVo.Enums.NoteTypes
        Get
            ' Only rUnit decides the result: any other state, including no button checked, yields
            ' UnitAccount.
            If rUnit.Checked Then
                Return NoteTypes.Unit
            Else
                Return NoteTypes.UnitAccount
            End If
        End Get
    End Property

    Private Sub frmSelectNoteType_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the themed gradient over the whole client area on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
