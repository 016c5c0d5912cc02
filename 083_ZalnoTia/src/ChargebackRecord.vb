''' <summary>
''' One chargeback or return notice for an account, with its amount, fee, reason code and
''' description, return and transaction dates, and identifying IDs.
''' </summary>
Public Class ChargebackRecord
    Public Property NoticeType As String
    ''' <summary>
    ''' Raw bytes of a supporting document; Nothing until assigned.
    ''' </summary>
    Public Property SupportingDoc As Byte()
    Public Property ReturnDate As DateTime
    Public Property TransactionDate As DateTime
    Public Property AccountNumber As Long
    Public Property Amount As Decimal
    Public Property FeeAmount As Decimal
    Public Property ReasonCode As String
    Public Property ReasonDescription As String
    Public Property AssociationID As String
    Public Property MemberID As String
    Public Property TransactionID As String
    Public Property PaymentType As String
End Class
