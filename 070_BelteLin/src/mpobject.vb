''' <summary>
''' Carries one transaction's data, such as check, invoice, supplier, address, amount and date
''' fields, as settable properties with no logic, and is visible only inside its own assembly.
''' amount is a String yet starts from a Single literal, so a new instance holds the text form of
''' zero rather than a number. checkNumber, supplierCode, invoiceNumber and name start empty and
''' customerId starts at zero. The other String properties and additionalAttributes stay Nothing
''' until assigned. Dates start at the default Date value, and the Decimal totals start at zero.
''' </summary>
Friend Class MPObject
    Public Property amount As String = 0.0F
    Public Property checkNumber As String = ""
    Public Property transactionDate As Date
    Public Property supplierCode As String = ""
    Public Property invoiceNumber As String = ""
    Public Property name As String = ""
    Public Property customerId As Integer = 0
    Public Property accountCode As String
    Public Property addressLine1 As String
    Public Property addressLine2 As String
    Public Property addressLine3 As String
    Public Property addressLine4 As String
    Public Property city As String
    Public Property countryCode As String
    Public Property discountAmount As Decimal
    Public Property discretionaryData1 As String
    Public Property discretionaryData2 As String
    Public Property discretionaryData3 As String
    Public Property dueDate As Date
    Public Property glAccount As String
    Public Property id As Integer
    Public Property invoiceComments As String
    Public Property netAmount As Decimal
    Public Property paymentDate As Date
    Public Property purchaseOrderNumber As String
    Public Property recipientEmailAddress As String
    Public Property recipientEmailAddress2 As String
    Public Property state As String
    Public Property supplierFaxNumber As String
    Public Property totalCheckAmount As Decimal
    Public Property totalDiscountAmount As Decimal
    Public Property totalGrossAmount As Decimal
    Public Property transactionType As String
    Public Property zip As String
    Public Property additionalAttributes As MpAdditionalAttributes
End Class
