Partial Public Class frmInvoiceEntry

    ''' <summary>
    ''' What a new entry form is opened for (005 frmMain). It stands in the vendor ID argument, so
    ''' Invoice (0) opens a blank invoice with no vendor chosen.
    ''' </summary>
    Public Enum EntryType
        Invoice = 0
    End Enum

End Class
