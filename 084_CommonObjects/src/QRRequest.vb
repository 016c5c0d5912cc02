''' <summary>
''' Holds one request's management id, client id, optional expiry time and account list. Ctid and
''' iClientID read and write ClientId, and PayeeId reads and writes MgmtId, so a value set through
''' any alias shows through its partner. Account exposes the list's first entry.
''' </summary>
Public Class QRRequest
    ''' <summary>
    ''' Starts at Integer.MinValue, so an id never assigned reads as that value, not 0.
    ''' </summary>
    Private intMgmtId As Integer = Integer.MinValue
    Private strClientId As String = String.Empty
    Private dtmTtl As DateTime? = Nothing
    ''' <summary>
    ''' Created with the object, so Accounts is non-Nothing unless a caller assigns Nothing.
    ''' </summary>
    Private lstAccounts As New List(Of QRAccounts)

    Public Property MgmtId As Integer
        Get
            Return intMgmtId
        End Get
        Set(value As Integer)
            intMgmtId = value
        End Set
    End Property

    Public Property ClientId As String
        Get
            Return strClientId
        End Get
        Set(value As String)
            strClientId = value
        End Set
    End Property

    Public Property Accounts As List(Of QRAccounts)
        Get
            Return lstAccounts
        End Get
        Set(value As List(Of QRAccounts))
            lstAccounts = value
        End Set
    End Property
    Public Property Ttl As DateTime?
        Get
            Return dtmTtl
        End Get
        Set(value As DateTime?)
            dtmTtl = value
        End Set
    End Property
    ' Names the program's (005) statement files read the request by.
    Public Property Ctid As String
        Get
            Return ClientId
        End Get
        Set(value As String)
            ClientId = value
        End Set
    End Property
    Public Property iClientID As String
        Get
            Return ClientId
        End Get
        Set(value As String)
            ClientId = value
        End Set
    End Property
    Public Property PayeeId As Integer
        Get
            Return MgmtId
        End Get
        Set(value As Integer)
            MgmtId = value
        End Set
    End Property
    ''' <summary>
    ''' These two are not tied to any other property and default to an empty string.
    ''' </summary>
    Public Property AccountType As String = ""
    Public Property RequestGuid As String = ""
    ''' <summary>The request's first account (Nothing when it has none).</summary>
    Public ReadOnly Property Account As QRAccounts
        Get
            ' Gives Nothing both when the list was set to Nothing and when it is empty.
            Return If(Accounts Is Nothing, Nothing, Accounts.FirstOrDefault())
        End Get
    End Property
End Class
