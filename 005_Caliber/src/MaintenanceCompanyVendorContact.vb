''' <summary>
''' Holds a vendor contact's ID, the ID of the vendor it belongs to, a name and a decimal rate as
''' plain get/set properties. No value is validated, so any value is accepted, including Nothing for
''' Name.
''' </summary>
Public Class MaintenanceCompanyVendorContact
    Private mVContactID As Integer
    Public Property VContactID() As Integer
        Get
            Return mVContactID
        End Get
        Set(ByVal Value As Integer)
            mVContactID = Value
        End Set
    End Property

    Private mVendorID As Integer
    Public Property VendorID() As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property


    Private mName As String
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property


    Private mRate As Decimal
    Public Property Rate() As Decimal
        Get
            Return mRate
        End Get
        Set(ByVal Value As Decimal)
            mRate = Value
        End Set
    End Property


    ''' <summary>
    ''' Returns only the name, so list and combo controls that show items through ToString display
    ''' the contact name. It returns Nothing if Name was never set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function
End Class
