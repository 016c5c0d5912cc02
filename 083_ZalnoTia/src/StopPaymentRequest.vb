''' <summary>
''' Holds a stop-payment request: account number, amount, a starting and an ending check number,
''' issue date, payee and reason. Every member is a plain get/set, so a range where the ending
''' number is below the starting one is not caught here.
''' </summary>
Public Class StopPaymentRequest

    Private _AccountNumber As Int64

    Public Property AccountNumber As Int64
        Get
            Return _AccountNumber
        End Get
        Set
            _AccountNumber = Value
        End Set
    End Property

    Private _Amount As Integer

    ''' <summary>
    ''' A whole-number Integer, unlike the Decimal StopPaymentAmount in StopPaymentResultRecord, so
    ''' it can't hold cents.
    ''' </summary>
    Public Property Amount As Integer
        Get
            Return _Amount
        End Get
        Set
            _Amount = Value
        End Set
    End Property

    Private _CheckNumber As Int64

    ''' <summary>
    ''' CheckNumber and EndingCheckNumber are Int64 values that start at 0, so an unset ending
    ''' number looks like 0.
    ''' </summary>
    Public Property CheckNumber As Int64
        Get
            Return _CheckNumber
        End Get
        Set
            _CheckNumber = Value
        End Set
    End Property

    Private _EndingCheckNumber As Int64

    Public Property EndingCheckNumber As Int64
        Get
            Return _EndingCheckNumber
        End Get
        Set
            _EndingCheckNumber = Value
        End Set
    End Property

    Private _CheckIssueDate As Date

    ''' <summary>
    ''' Not nullable; unset, this is Date.MinValue.
    ''' </summary>
    Public Property CheckIssueDate As Date
        Get
            Return _CheckIssueDate
        End Get
        Set
            _CheckIssueDate = Value
        End Set
    End Property

    Private _PayeeName As String

    Public Property PayeeName As String
        Get
            Return _PayeeName
        End Get
        Set
            _PayeeName = Value
        End Set
    End Property

    Private _Reason As String

    Public Property Reason As String
        Get
            Return _Reason
        End Get
        Set
            _Reason = Value
        End Set
    End Property
End Class
