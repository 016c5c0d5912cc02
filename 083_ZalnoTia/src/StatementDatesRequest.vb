''' <summary>
''' Asks for statement dates for one account, given as an account type and an account number.
''' </summary>
Public Class StatementDatesRequest
    ''' <summary>
    ''' Unset, this holds the AccountTypes enum's default value, not Nothing.
    ''' </summary>
    Private mAccountType As ZalnoTia.AccountTypes
    Private mAccountNumber As String

    Public Property AccountType As AccountTypes
        Get
            Return mAccountType
        End Get
        Set(value As AccountTypes)
            mAccountType = value
        End Set
    End Property
    Public Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(value As String)
            mAccountNumber = value
        End Set
    End Property
End Class
