' Sorts ToolStrip items alphabetically by their Text, ignoring case, through the non-generic
' IComparer interface.
Imports System.Collections
Imports System.Windows.Forms

Friend Class ToolStripItemComparer
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim Tx, Ty As ToolStripItem
        Tx = x
        Ty = y
        ' A case-insensitive compare returns a positive value for "file" against "Edit", so Edit
        ' sorts first.
        Return String.Compare(Tx.Text, Ty.Text, True)
    End Function
End Class
