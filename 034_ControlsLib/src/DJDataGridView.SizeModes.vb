Partial Public Class DJDataGridView

    ''' <summary>
    ''' How the column header row's height is set (ColumnHeadersHeightSizeMode), numbered as the
    ''' designer files (005 frmNotesToolbox) write them.
    ''' </summary>
    Public Enum ColumnHeadersHeightSizeModeOption
        EnableResizing = 0
        DisableResizing = 1
        AutoSize = 2
    End Enum

    ''' <summary>
    ''' How the row header column's width is set (RowHeadersWidthSizeMode), numbered as the designer
    ''' files (005 frmNotesToolbox) write them.
    ''' </summary>
    Public Enum RowHeadersWidthSizeModeOption
        EnableResizing = 0
        DisableResizing = 1
        AutoSizeToAllHeaders = 2
        AutoSizeToDisplayedHeaders = 3
        AutoSizeToFirstHeader = 4
    End Enum

End Class
