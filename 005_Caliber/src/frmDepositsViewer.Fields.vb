Partial Public Class frmDepositsViewer
    ''' <summary>
    ''' Column indexes of dgMain, in the order its designer adds the columns (colCheck first).
    ''' </summary>
    Private Enum FieldsLoad
        Check = 0
    End Enum
End Class
