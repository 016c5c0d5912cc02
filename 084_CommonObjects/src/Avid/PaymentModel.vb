' Holds a payment record as plain properties with no logic of its own. Nested types carry the
' status, bank account, vendor, payer, method, flow type, external IDs and extended properties,
' while several members are typed Object so they can take whatever value is assigned.
Namespace Avid
Public Class PaymentModel
    Public Property PaymentId As Integer
    Public Property Number As String
    ''' <summary>
    ''' The brackets escape Date, which is a Visual Basic keyword, so the property can keep that
    ''' name.
    ''' </summary>
    Public Property [Date] As Date
    Public Property Status As Status
    Public Property AggregateStatus As String
    Public Property Exceptions As Object()
    Public Property BankAccount As BankAccount
    Public Property CheckNumber As String
    Public Property AvidPayChecknumber As Object
    Public Property EntityId As String
    Public Property Vendor As Vendor
    Public Property Payer As Payer
    Public Property PaymentMethod As PaymentMethod
    Public Property Amount As Double
    Public Property BatchId As String
    Public Property ClearedDate As Object
    Public Property ExternalPaymentIds As ExternalPaymentId()
    Public Property LastModifiedDate As DateTime
    Public Property Children As Object
    Public Property IsVoidable As Boolean
    Public Property IsFinalState As Boolean
    Public Property HasClearedCheckImages As Boolean
    Public Property FlowType As FlowType
    Public Property ParentId As Object
    Public Property Links As Object()
    Public Property ExtendedProperties As ExtendedProperties
End Class
End Namespace
