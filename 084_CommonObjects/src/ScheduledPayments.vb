''' <summary>
''' Plain data holder for one scheduled payment: who pays, for which account, community and
''' management company, how much, by what method, and when it recurs. It has no logic. amount and
''' convenienceFee are whole numbers, and the schedule is held in the dates, frequency, dayOfMonth
''' and monthInPeriod.
''' </summary>
Public Class ScheduledPayments
    Public Property id As Int32
    Public Property accountNumber As String
    Public Property payerId As Int32
    Public Property payerName As String
    Public Property communityId As Int32
    Public Property communityName As String
    Public Property caliberClientId As String
    Public Property managementCompanyId As Int32
    Public Property managementCompanyName As String
    Public Property caliberManagementCompanyId As Int32
    Public Property amountType As String
    Public Property amount As Int32
    Public Property convenienceFee As Int32
    Public Property paymentMethodType As String
    Public Property firstPaymentDate As DateTime
    Public Property nextPaymentDate As DateTime
    Public Property frequency As String
    Public Property dayOfMonth As Int32
    Public Property monthInPeriod As Int32

End Class
