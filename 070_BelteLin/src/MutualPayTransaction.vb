' Holds one payment transaction as a flat set of read-write auto-properties with no logic or
' checks. Unset strings stay Nothing, numbers 0 and dates Date.MinValue.
Option Strict On
Option Explicit On

Public Class MutualPayTransaction
    Public Property accountCode As String
    Public Property addressLine1 As String
    Public Property addressLine2 As String
    Public Property addressLine3 As String
    Public Property addressLine4 As String
    ''' <summary>
    ''' Money values are Decimal, so 0.10 + 0.20 gives exactly 0.30, with no binary rounding error.
    ''' </summary>
    Public Property amount As Decimal
    Public Property checkNumber As String
    Public Property city As String
    Public Property countryCode As String
    Public Property customerId As String
    Public Property discountAmount As Decimal
    Public Property discretionaryData1 As String
    Public Property discretionaryData2 As String
    Public Property discretionaryData3 As String
    Public Property dueDate As Date
    Public Property glAccount As String
    Public Property id As Integer
    Public Property invoiceComments As String
    Public Property invoiceNumber As String
    Public Property name As String
    Public Property netAmount As Decimal
    Public Property paymentDate As Date
    Public Property purchaseOrderNumber As String
    Public Property recipientEmailAddress As String
    Public Property recipientEmailAddress2 As String
    Public Property state As String
    ''' <summary>
    ''' Unlike the other codes this is an Integer, so leading zeros are lost: "007" is stored as 7.
    ''' </summary>
    Public Property supplierCode As Integer
    Public Property supplierFaxNumber As String
    ''' <summary>
    ''' Nothing in the class ties these totals to amount, discountAmount or netAmount. Callers must
    ''' keep them consistent.
    ''' </summary>
    Public Property totalCheckAmount As Decimal
    Public Property totalDiscountAmount As Decimal
    Public Property totalGrossAmount As Decimal
    Public Property transactionDate As Date
    Public Property transactionType As String
    Public Property zip As String
End Class
