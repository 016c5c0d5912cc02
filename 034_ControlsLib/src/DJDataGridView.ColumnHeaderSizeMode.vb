Partial Public Class DJDataGridView

    ''' <summary>
    ''' The header sizing the designer files (005 frmAccountDocuments) give both
    ''' ColumnHeadersHeightSizeMode and RowHeadersWidthSizeMode: AllowRightClick leaves the headers
    ''' to the grid's own sizing and keeps their right-click (column chooser) menu.
    ''' </summary>
    Public Enum ColumnHeaderSizeMode
        AllowRightClick = 0
    End Enum

End Class
