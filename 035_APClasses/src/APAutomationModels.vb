''' <summary>
''' One payment batch sent to Veltalix, with its totals and, when loaded, its status history.
''' </summary>
Public Class VeltalixBatch

  Public Property BatchId As Integer
  Public Property ClientName As String
  Public Property BatchStatus As String
  Public Property RelatedBatchId As Integer
  Public Property DateCreated As Date?
  Public Property LastModified As Date?
  Public Property TotalPayments As Integer
  Public Property TotalAmount As Double
  Public Property Notes As String
  Public Property BatchHistoryDetails As List(Of VeltalixBatchHistory)

End Class

''' <summary>
''' One status entry in a Veltalix batch's history.
''' </summary>
Public Class VeltalixBatchHistory

  Public Property BatchHistoryId As Integer
  Public Property BatchId As Integer
  Public Property BatchStatus As String
  Public Property DateCreated As Date
  Public Property Notes As String

End Class

''' <summary>
''' One payment batch sent to Avid; Avid's own batch ID is kept as the text the service returns.
''' </summary>
Public Class AvidBatch

  Public Property BatchId As Integer
  Public Property AvidBatchId As String
  Public Property BatchStatus As String
  Public Property DateCreated As Date?
  Public Property LastModified As Date?
  Public Property TotalPayments As Integer
  Public Property TotalAmount As Double
  Public Property Notes As String

End Class

''' <summary>
''' One payment in a Veltalix batch, with the invoices it pays and its status history.
''' </summary>
Public Class VeltalixBatchPayments

  Public Property PaymentId As Integer
  Public Property BatchId As Integer
  Public Property ClientName As String
  Public Property Type As String
  Public Property PayeeName As String
  Public Property PaymentStatus As String
  Public Property Amount As Double
  Public Property InvoiceNumbers As String
  Public Property CheckNumber As String
  Public Property SubmissionDate As Date?
  Public Property LastModified As Date?
  Public Property Notes As String
  Public Property Invoices As List(Of Invoices)
  Public Property PaymentHistoryDetails As List(Of VeltalixBatchPaymentsHistory)

End Class

''' <summary>
''' One status entry in the history of a payment sent to Veltalix.
''' </summary>
Public Class VeltalixBatchPaymentsHistory

  Public Property PaymentHistoryId As Integer
  Public Property PaymentId As Integer
  Public Property BatchId As Integer
  Public Property VeltalixPaymentId As Integer
  Public Property PaymentStatus As String
  Public Property DateCreated As Date
  Public Property Notes As String

End Class

''' <summary>
''' One payment in an Avid batch, with the invoices it pays, its status history and the child
''' payments Avid split it into.
''' </summary>
Public Class AvidBatchPayments

  Public Property PaymentId As Integer
  Public Property BatchId As Integer
  Public Property ClientName As String
  Public Property AvidPaymentId As String
  Public Property AvidBatchId As String
  Public Property PayeeName As String
  Public Property PaymentStatus As String
  Public Property PaymentType As String
  Public Property Amount As Double
  Public Property InvoiceNumbers As String
  Public Property CheckNumber As String
  Public Property SubmissionDate As Date?
  Public Property LastModified As Date?
  Public Property Notes As String
  Public Property Invoices As List(Of Invoices)
  Public Property PaymentHistoryDetails As List(Of AvidBatchPaymentsHistory)
  Public Property ChildPayments As List(Of AvidChildPayments)

End Class
