' Holds a client's invoice-viewing settings, with defaults of showing every status, 30-day windows
' and no check or stub images. The DataRow constructor overwrites these defaults only when the
' ViewAllInvoices column has a value.
Imports AlmeVo

Public Class CaliberWebInvoiceSettings
    Property ViewAllInvoices As Boolean = False
    Property ViewInvoiceStatus As Enums.InvoiceStatuses = Enums.InvoiceStatuses.ShowAll
    Property CurrentPastDays As Int32 = 30
    Property PaidPastDays As Int32 = 30
    Property RejectedPastDays As Int32 = 30
    Property ProvideCheckImage1 As Boolean = False
    Property ProvideStubImage1 As Boolean = False

    Sub New()
    End Sub

    Sub New(ByVal dr As DataRow)
        ' A DBNull ViewAllInvoices leaves every property at its default, such as 30 for each day
        ' window.
        If Not IsDBNull(dr("ViewAllInvoices")) Then
            ViewAllInvoices = bNull(dr("ViewAllInvoices"), , True)
            ' When all invoices are viewable, the stored status is ignored and ShowAll is forced.
            If ViewAllInvoices Then
                ViewInvoiceStatus = Enums.InvoiceStatuses.ShowAll
            Else
                ViewInvoiceStatus = iNull(dr("ViewInvoiceStatus"), , True)
            End If
            CurrentPastDays = iNull(dr("CurrentPastDays"), , True)
            PaidPastDays = iNull(dr("PaidPastDays"), , True)
            RejectedPastDays = iNull(dr("RejectedPastDays"), , True)
            ' The ProvideCheckImage and ProvideStubImage columns feed the properties whose names
            ' end in 1.
            ProvideCheckImage1 = bNull(dr("ProvideCheckImage"), , True)
            ProvideStubImage1 = bNull(dr("ProvideStubImage"), , True)
        End If
    End Sub

End Class
