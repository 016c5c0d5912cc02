' Carries the outcome of one print or delivery attempt: the success flag, message and failure
' details, the delivery method, recipient and address details, and the printer and template names.
' Each property is a plain wrapper over its backing field, with no validation.
Imports AlmeVo
Imports AlmeVo.Enums

Public Class PrintResult

    Public Property Success As Boolean
        Get
            Return mSuccess
        End Get
        Set(value As Boolean)
            mSuccess = value
        End Set
    End Property
    Private mSuccess As Boolean

    Public Property Message As String
        Get
            Return mMessage
        End Get
        Set(value As String)
            mMessage = value
        End Set
    End Property
    Private mMessage As String

    Public Property FailureReason As String
        Get
            Return mFailureReason
        End Get
        Set(value As String)
            mFailureReason = value
        End Set
    End Property
    Private mFailureReason As String

    Public Property FailureType As FailureTypes
        Get
            Return mFailureType
        End Get
        Set(value As FailureTypes)
            mFailureType = value
        End Set
    End Property
    Private mFailureType As FailureTypes


    Public Property DeliveryMethod As DeliveryMethods
        Get
            Return mDeliveryMethod
        End Get
        Set(value As DeliveryMethods)
            mDeliveryMethod = value
        End Set
    End Property
    Private mDeliveryMethod As DeliveryMethods

    Public Property Recipient As String
    Get
        Return mRecipient
    End Get
    Set(value As String)
        mRecipient = value
    End Set
    End Property
    Private mRecipient As String

    Public Property Address As String
    Get
        Return mAddress
    End Get
    Set(value As String)
        mAddress = value
    End Set
    End Property
    Private mAddress As String

    Public Property Used3rdPartyPrinter As Boolean
    Get
        Return mUsed3rdPartyPrinter
    End Get
    Set(value As Boolean)
        mUsed3rdPartyPrinter = value
    End Set
    End Property
    Private mUsed3rdPartyPrinter As Boolean

    Public Property PrinterName As String
    Get
        Return mPrinterName
    End Get
    Set(value As String)
        mPrinterName = value
    End Set
    End Property
    Private mPrinterName As String

    Public Property TemplateName As String
    Get
        Return mTemplateName
    End Get
    Set(value As String)
        mTemplateName = value
    End Set
    End Property
    Private mTemplateName As String


    ''' <summary>
    ''' Setting Addresses replaces the list reference, so assigning Nothing removes the default
    ''' empty list.
    ''' </summary>
    Public Property Addresses As List(Of String)
    Get
        Return mAddresses
    End Get
    Set(value As List(Of String))
        mAddresses = value
    End Set
    End Property
    Private mAddresses As List(Of String)

    ''' <summary>
    ''' A new result starts as successful with an empty, non-null Addresses list. Code that reports
    ''' a failure must therefore set Success to False itself, and callers can add addresses without
    ''' a null check.
    ''' </summary>
    Public Sub New()
        mSuccess = True
        mAddresses = New List(Of String)
    End Sub

    ''' <summary>
    ''' None is zero, which is the default value of mFailureType, so a new result reports None until
    ''' a failure type is set.
    ''' </summary>
    Public Enum FailureTypes
        None = 0
        EditCancelled = 1
        Other = 2
    End Enum

End Class
