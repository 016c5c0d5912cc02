''' <summary>
''' Holds the details of one stop payment: the account, an ID and type, the amount, a starting and
''' ending serial number, reason, payee, three indicators and two dates. Every property is a plain
''' get/set over an underscore-named field, with no checks and no values derived from other fields.
''' StopPaymentResponse carries one of these records.
''' </summary>
Public Class StopPaymentResultRecord

    Private _AccountNumber As Int64

    ''' <summary>
    ''' An Int64, matching the type of AccountNumber in StopPaymentRequest.
    ''' </summary>
    Public Property AccountNumber As Int64
        Get
            Return _AccountNumber
        End Get
        Set
            _AccountNumber = Value
        End Set
    End Property

    Private _AccountShortName As String

    Public Property AccountShortName As String
        Get
            Return _AccountShortName
        End Get
        Set
            _AccountShortName = Value
        End Set
    End Property

    Private _StopPaymentId As String

    ''' <summary>
    ''' The ID is text, so no number format is forced on it.
    ''' </summary>
    Public Property StopPaymentId As String
        Get
            Return _StopPaymentId
        End Get
        Set
            _StopPaymentId = Value
        End Set
    End Property

    Private _StopPaymentType As String

    Public Property StopPaymentType As String
        Get
            Return _StopPaymentType
        End Get
        Set
            _StopPaymentType = Value
        End Set
    End Property

    Private _StopPaymentAmount As Decimal

    ''' <summary>
    ''' A Decimal, so amounts keep cents, unlike the Integer amount in StopPaymentRequest.
    ''' </summary>
    Public Property StopPaymentAmount As Decimal
        Get
            Return _StopPaymentAmount
        End Get
        Set
            _StopPaymentAmount = Value
        End Set
    End Property

    Private _StopPaymentSerialNumber As Int64

    ''' <summary>
    ''' The starting and ending serial numbers are Int64 values that start at 0; nothing checks
    ''' their order.
    ''' </summary>
    Public Property StopPaymentSerialNumber As Int64
        Get
            Return _StopPaymentSerialNumber
        End Get
        Set
            _StopPaymentSerialNumber = Value
        End Set
    End Property

    Private _StopPaymentEndingSerialNumber As Int64

    Public Property StopPaymentEndingSerialNumber As Int64
        Get
            Return _StopPaymentEndingSerialNumber
        End Get
        Set
            _StopPaymentEndingSerialNumber = Value
        End Set
    End Property

    Private _StopPaymentReason As String

    Public Property StopPaymentReason As String
        Get
            Return _StopPaymentReason
        End Get
        Set
            _StopPaymentReason = Value
        End Set
    End Property

    Private _StopPaymentPayee As String

    Public Property StopPaymentPayee As String
        Get
            Return _StopPaymentPayee
        End Get
        Set
            _StopPaymentPayee = Value
        End Set
    End Property

    Private _StopPaymentExpirationDate As Date

    ''' <summary>
    ''' Not nullable, so a missing expiration date reads as Date.MinValue.
    ''' </summary>
    Public Property StopPaymentExpirationDate As Date
        Get
            Return _StopPaymentExpirationDate
        End Get
        Set
            _StopPaymentExpirationDate = Value
        End Set
    End Property

    Private _ServiceChargeWaivedIndicator As String

    ''' <summary>
    ''' The three indicators are strings, not Booleans, so callers must compare text; this class
    ''' sets no allowed values.
    ''' </summary>
    Public Property ServiceChargeWaivedIndicator As String
        Get
            Return _ServiceChargeWaivedIndicator
        End Get
        Set
            _ServiceChargeWaivedIndicator = Value
        End Set
    End Property

    Private _StopPaymentConfirmationIndicator As String

    Public Property StopPaymentConfirmationIndicator As String
        Get
            Return _StopPaymentConfirmationIndicator
        End Get
        Set
            _StopPaymentConfirmationIndicator = Value
        End Set
    End Property

    Private _StopPaymentDeletedIndicator As String

    Public Property StopPaymentDeletedIndicator As String
        Get
            Return _StopPaymentDeletedIndicator
        End Get
        Set
            _StopPaymentDeletedIndicator = Value
        End Set
    End Property

    Private _StopPaymentEnteredDate As Date

    ''' <summary>
    ''' Also a non-nullable Date, so an unset value is Date.MinValue.
    ''' </summary>
    Public Property StopPaymentEnteredDate As Date
        Get
            Return _StopPaymentEnteredDate
        End Get
        Set
            _StopPaymentEnteredDate = Value
        End Set
    End Property
End Class
