''' <summary>
''' Holds one transaction code: a numeric external code, a type, an account type, a description and
''' an override description. Each member is a plain get/set, and nothing here chooses between the
''' two descriptions.
''' </summary>
Public Class TransactionCode
    Private _ExternalCode As Integer

    Public Property ExternalCode As Integer
        Get
            Return _ExternalCode
        End Get
        Set
            _ExternalCode = Value
        End Set
    End Property

    Private _TransactionCodeType As String

    Public Property TransactionCodeType As String
        Get
            Return _TransactionCodeType
        End Get
        Set
            _TransactionCodeType = Value
        End Set
    End Property

    Private _AccountType As String

    ''' <summary>
    ''' Kept as text here, while StatementDatesRequest uses the AccountTypes enum for its account
    ''' type.
    ''' </summary>
    Public Property AccountType As String
        Get
            Return _AccountType
        End Get
        Set
            _AccountType = Value
        End Set
    End Property

    Private _Description As String

    Public Property Description As String
        Get
            Return _Description
        End Get
        Set
            _Description = Value
        End Set
    End Property

    Private _OverrideDescription As String

    ''' <summary>
    ''' Stored next to Description; choosing which one to show is left to the caller.
    ''' </summary>
    Public Property OverrideDescription As String
        Get
            Return _OverrideDescription
        End Get
        Set
            _OverrideDescription = Value
        End Set
    End Property

End Class
