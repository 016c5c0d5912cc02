' Right-aligned text box for whole numbers, which reads its trimmed text back as an Integer
' through xNullFunctions.iNull.
Imports AlmeVo

Public Class IntegerTextBox
    Inherits DJTextBox


    Public Sub New()
        Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    End Sub

    Private Sub IntegerTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Blocks every key except digits and Backspace; a space gets through only while text is
        ' selected, so it replaces the selection.
        If Not IsNumeric(e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso Not (e.KeyChar = " "c And SelectionLength > 0) Then
            e.Handled = True
        End If

    End Sub

    Public ReadOnly Property IntegerText() As Integer
        Get
            Return CInt(xNullFunctions.iNull(Text.Trim, 0, True))
        End Get
    End Property

End Class
