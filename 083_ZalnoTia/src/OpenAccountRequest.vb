''' <summary>
''' Gathers all the input for an account-opening request: amount, association, debit account and
''' routing number, naming and requester fields, two setup flags, and four attached file records.
''' Each property is a plain get/set over an underscore-named field, with no checks and no defaults
''' beyond the type's own. The AccountFileRecord members start as Nothing, so each attachment is
''' optional from this class's point of view.
''' </summary>
Public Class OpenAccountRequest
    Private _Amount As Decimal

    ''' <summary>
    ''' A Decimal, so amounts keep cents exactly; unset it is 0.
    ''' </summary>
    Public Property Amount As Decimal
        Get
            Return _Amount
        End Get
        Set
            _Amount = Value
        End Set
    End Property

    Private _AssociationId As String

    Public Property AssociationId As String
        Get
            Return _AssociationId
        End Get
        Set
            _AssociationId = Value
        End Set
    End Property

    Private _Certification As String

    Public Property Certification As String
        Get
            Return _Certification
        End Get
        Set
            _Certification = Value
        End Set
    End Property

    Private _DebitAccount As Int64

    ''' <summary>
    ''' DebitAccount is an Int64, so any leading zeros are lost, while RoutingNumber is kept as text
    ''' and keeps them.
    ''' </summary>
    Public Property DebitAccount As Int64
        Get
            Return _DebitAccount
        End Get
        Set
            _DebitAccount = Value
        End Set
    End Property

    Private _LegalName As String

    Public Property LegalName As String
        Get
            Return _LegalName
        End Get
        Set
            _LegalName = Value
        End Set
    End Property

    Private _Notes As String

    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set
            _Notes = Value
        End Set
    End Property

    Private _RequestorContact As String

    Public Property RequestorContact As String
        Get
            Return _RequestorContact
        End Get
        Set
            _RequestorContact = Value
        End Set
    End Property

    Private _RequestorName As String

    Public Property RequestorName As String
        Get
            Return _RequestorName
        End Get
        Set
            _RequestorName = Value
        End Set
    End Property

    Private _RoutingNumber As String

    ''' <summary>
    ''' Stored as given, with no length or check-digit test in this class.
    ''' </summary>
    Public Property RoutingNumber As String
        Get
            Return _RoutingNumber
        End Get
        Set
            _RoutingNumber = Value
        End Set
    End Property

    Private _SetupAch As Boolean

    ''' <summary>
    ''' Both setup flags start as False, so a request asks for neither unless the caller sets them.
    ''' </summary>
    Public Property SetupAch As Boolean
        Get
            Return _SetupAch
        End Get
        Set
            _SetupAch = Value
        End Set
    End Property

    Private _SetupLockbox As Boolean

    Public Property SetupLockbox As Boolean
        Get
            Return _SetupLockbox
        End Get
        Set
            _SetupLockbox = Value
        End Set
    End Property

    Private _ShortName As String

    Public Property ShortName As String
        Get
            Return _ShortName
        End Get
        Set
            _ShortName = Value
        End Set
    End Property

    Private _Term As String

    Public Property Term As String
        Get
            Return _Term
        End Get
        Set
            _Term = Value
        End Set
    End Property

    Private _Tin As String

    ''' <summary>
    ''' Kept as text, so any dashes or leading zeros stay as the caller entered them.
    ''' </summary>
    Public Property Tin As String
        Get
            Return _Tin
        End Get
        Set
            _Tin = Value
        End Set
    End Property

    Private _Title As String

    Public Property Title As String
        Get
            Return _Title
        End Get
        Set
            _Title = Value
        End Set
    End Property

    Private _Type As String

    ''' <summary>
    ''' A string property named Type; it is not a System.Type.
    ''' </summary>
    Public Property Type As String
        Get
            Return _Type
        End Get
        Set
            _Type = Value
        End Set
    End Property

    Private _ManagementAgreement As AccountFileRecord

    ''' <summary>
    ''' ManagementAgreement, Articles, SignatureCard and Other are four separate slots of the same
    ''' AccountFileRecord type; unset slots stay Nothing.
    ''' </summary>
    Public Property ManagementAgreement As AccountFileRecord
        Get
            Return _ManagementAgreement
        End Get
        Set
            _ManagementAgreement = Value
        End Set
    End Property

    Private _Articles As AccountFileRecord

    Public Property Articles As AccountFileRecord
        Get
            Return _Articles
        End Get
        Set
            _Articles = Value
        End Set
    End Property

    Private _SignatureCard As AccountFileRecord

    Public Property SignatureCard As AccountFileRecord
        Get
            Return _SignatureCard
        End Get
        Set
            _SignatureCard = Value
        End Set
    End Property

    Private _Other As AccountFileRecord

    Public Property Other As AccountFileRecord
        Get
            Return _Other
        End Get
        Set
            _Other = Value
        End Set
    End Property

End Class
