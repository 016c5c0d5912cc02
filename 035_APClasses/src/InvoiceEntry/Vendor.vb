' Holds a vendor's code, numeric id, names, payment terms text and active flag as plain read-write
' properties, each backed by a private field with no validation or change tracking.
Namespace InvoiceEntry
Public Class Vendor
    Dim _code As String
    Dim _id As Integer
    Dim _name As String
    Dim _shortName As String
    Dim _paymentTypesTerms As String
    ''' <summary>
    ''' Class-level Dim makes these fields private; _IsActive starts False, so a new Vendor reads as
    ''' inactive until IsActive is set.
    ''' </summary>
    Dim _IsActive As Boolean
    Property Code As String
        Get
            Return _code
        End Get
        Set(value As String)
            _code = value
        End Set
    End Property
    Property Id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property
    Property Name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Property ShortName As String
        Get
            Return _shortName
        End Get
        Set(value As String)
            _shortName = value
        End Set
    End Property
    Property PaymentTypesTerms As String
        Get
            Return _paymentTypesTerms
        End Get
        Set(value As String)
            _paymentTypesTerms = value
        End Set
    End Property
    Property IsActive As Boolean
        Get
            Return _IsActive
        End Get
        Set(value As Boolean)
            _IsActive = value
        End Set
    End Property

End Class
End Namespace
