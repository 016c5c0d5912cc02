''' <summary>
''' Holds one client contact's membership in a contact group as plain state: record ID, contact ID,
''' group ID and name, title, and start and end dates. Each property just stores and returns its
''' backing field, with no validation, loading or saving, so callers must fill and persist it
''' themselves. ContactGroupName has no declared type, so it is exposed as Object and any assigned
''' value is converted to String on set. Dates that are never set read as the Date type's default
''' value.
''' </summary>
Public Class ClientContactMembershipXXX
    Private mID As Integer
    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property
    Private mClientContactID As Integer
    Public Property ClientContactID As Integer
        Get
            Return mClientContactID
        End Get
        Set(value As Integer)
            mClientContactID = value
        End Set
    End Property
    Private mContactGroupName As String
    Public Property ContactGroupName
        Get
            Return mContactGroupName
        End Get
        Set(value)
            mContactGroupName = value
        End Set
    End Property
    Private mContactGroupID As Integer
    Public Property ContactGroupID As Integer
        Get
            Return mContactGroupID
        End Get
        Set(value As Integer)
            mContactGroupID = value
        End Set
    End Property
    Private mTitle As String
    Public Property Title As String
        Get
            Return mTitle
        End Get
        Set(value As String)
            mTitle = value
        End Set
    End Property
    Private mStartDate As Date
    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(value As Date)
            mStartDate = value
        End Set
    End Property
    Private mEndDate As Date
    Public Property EndDate As Date
        Get
            Return mEndDate
        End Get
        Set(value As Date)
            mEndDate = value
        End Set
    End Property
End Class
