''' <summary>
''' Holds one owner choice: a contact ID with its unit number, address and account number, all
''' readable and settable after construction.
''' </summary>
Public Class OwnerSelection

#Region "Properites"

    Private mAddress As String = ""
    Public Property Address As String
        Get
            Return mAddress
        End Get
        Set(value As String)
            mAddress = value
        End Set
    End Property

    Private mUnitNumber As String = ""
    Public Property UnitNumber As String
        Get
            Return mUnitNumber
        End Get
        Set(value As String)
            mUnitNumber = value
        End Set
    End Property

    Private mAccountNumber As String = ""
    Public Property AccountNumber As String
        Get
            Return mAccountNumber
        End Get
        Set(value As String)
            mAccountNumber = value
        End Set
    End Property

    Private mContactID As Integer = 0
    Public Property ContactID As Integer
        Get
            Return mContactID
        End Get
        Set(value As Integer)
            mContactID = value
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' This is the only constructor, so every instance gets all four values here. The empty-string
    ''' and zero field defaults are overwritten at once, and a Nothing argument is stored as
    ''' Nothing, not as an empty string.
    ''' </summary>
    Public Sub New(iContactID As Integer, sUnitNumber As String, sAddress As String, sAccountNumber As String)

        mContactID = iContactID
        mUnitNumber = sUnitNumber
        mAddress = sAddress
        mAccountNumber = sAccountNumber

    End Sub

#End Region

End Class
