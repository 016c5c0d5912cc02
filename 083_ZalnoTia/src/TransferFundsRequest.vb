''' <summary>
''' Describes a move of money between two accounts, each named by a Long number and an AccountTypes
''' value, with a Decimal amount and a separate note for each side. Every setter stores its value
''' unchecked, so zero or negative amounts, or identical source and destination, pass through as
''' given.
''' </summary>
Public Class TransferFundsRequest
    Public Property SourceAccount() As Long
        Get
            Return mSourceAccount
        End Get
        Set
            mSourceAccount = Value
        End Set
    End Property
    Private mSourceAccount As Long

    Public Property SourceAccountType() As AccountTypes
        Get
            Return mSourceAccountType
        End Get
        Set
            mSourceAccountType = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 until set, which is no AccountTypes member because the enum begins at 1.
    ''' </summary>
    Private mSourceAccountType As AccountTypes

    Public Property DestinationAccount() As Long
        Get
            Return mDestinationAccount
        End Get
        Set
            mDestinationAccount = Value
        End Set
    End Property
    Private mDestinationAccount As Long

    Public Property DestinationAccountType() As AccountTypes
        Get
            Return mDestinationAccountType
        End Get
        Set
            mDestinationAccountType = Value
        End Set
    End Property
    ''' <summary>
    ''' Same default of 0 as the source type when left unset.
    ''' </summary>
    Private mDestinationAccountType As AccountTypes

    Public Property TransferAmount() As Decimal
        Get
            Return mTransferAmount
        End Get
        Set
            mTransferAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal keeps currency amounts free of binary rounding.
    ''' </summary>
    Private mTransferAmount As Decimal

    Public Property SourceAccountTransferNote() As String
        Get
            Return mSourceAccountTransferNote
        End Get
        Set
            mSourceAccountTransferNote = Value
        End Set
    End Property
    Private mSourceAccountTransferNote As String

    Public Property DestinationAccountTransferNote() As String
        Get
            Return mDestinationAccountTransferNote
        End Get
        Set
            mDestinationAccountTransferNote = Value
        End Set
    End Property
    Private mDestinationAccountTransferNote As String
End Class
