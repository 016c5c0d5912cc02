' DevExpress user control that keeps an event-wired invoice entry form reference.
Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' WithEvents rewires Handles-clause handlers whenever a different form instance is assigned.
    ''' </summary>
    Private WithEvents fInv As AP___Invoice_Entry.frmInvoiceEntry
End Class
