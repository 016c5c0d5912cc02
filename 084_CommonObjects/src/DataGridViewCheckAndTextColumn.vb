' A checkbox grid column whose cells are created from a DataGridViewCheckAndTextCell template.
Imports System.Windows.Forms

Public Class DataGridViewCheckAndTextColumn
    Inherits DataGridViewCheckBoxColumn

    Public Sub New()
        CellTemplate = New DataGridViewCheckAndTextCell
    End Sub

End Class
