' Plain property containers for batch payment history, child payments, invoices and status
' entries. None of these classes has logic, and callers set and read every value.
Imports System.Data.OleDb
Imports CaliberData

Public Class AvidBatchPaymentsHistory

  Public Property PaymentHistoryId As Integer
  Public Property PaymentId As Integer
  Public Property BatchId As Integer
  Public Property AvidPaymentId As Integer
  Public Property PaymentStatus As String
  Public Property DateCreated As Date
  Public Property Notes As String

End Class

''' <summary>
''' Child payment tied to a batch and payment by BatchId and PaymentId, and to its parent through
''' AvidParentPaymentId.
''' </summary>
Public Class AvidChildPayments

  Public Property ChildPaymentId As Integer
  Public Property BatchId As Integer
  Public Property PaymentId As Integer
  Public Property BatchPaymentId As Integer
  Public Property AvidChildPaymentId As Integer
  Public Property AvidParentPaymentId As Integer
  Public Property AvidChildPaymentStatus As String
  Public Property AvidChildPaymentMethod As String
  Public Property AvidChildPaymentAmount As Decimal
  Public Property DateCreated As Date
  Public Property Notes As String
  Public Property PaymentEventBody As String

  ''' <summary>
  ''' The constructor sets nothing, so String properties start as Nothing and numeric ones at 0.
  ''' </summary>
  Public Sub New()

  End Sub

End Class

Public Class Invoices

  Public Property InvoiceId As Integer
  Public Property PaymentId As Integer
  Public Property VeltalixTransactionId As Integer
  Public Property AvidPaymentId As Integer
  Public Property BatchId As Integer
  Public Property InvoiceNumber As String
  Public Property InvoiceDate As Date
  Public Property Amount As Double
  Public Property Notes As String

End Class

''' <summary>
''' One status name with its count and a System.Drawing.Color. StatusCount is a Double, not an
''' Integer.
''' </summary>
Public Class StatusInfo

  Public Property StatusName As String
  Public Property StatusCount As Double
  Public Property StatusColor As System.Drawing.Color

End Class
