Imports APApplicationLayer

''' <summary>
''' The payment history's view of a payment works as the user it is given (gUsr here stands before
''' the global one), and keeps the invoice entry it was opened from.
''' </summary>
Partial Public Class frmViewPayment

    Private gUsr As SharedObjects.Usr
    Private _invoiceEntry As APInvoiceEntry

    Public Sub New(ByRef mdt As CaliberData.Data, usr As SharedObjects.Usr)
        Me.New(mdt)
        gUsr = usr
    End Sub

    Public Sub New(ByRef mdt As CaliberData.Data, usr As SharedObjects.Usr, invoiceEntry As APInvoiceEntry)
        Me.New(mdt, usr)
        _invoiceEntry = invoiceEntry
    End Sub

End Class
