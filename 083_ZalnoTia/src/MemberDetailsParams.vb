''' <summary>
''' Carries the three keys (management company, association, member) used to look up member details.
''' Each property is a plain get/set with no checks, so any of them may be Nothing or empty.
''' </summary>
Public Class MemberDetailsParams
    Private mManagementCompanyID As String
    ''' <summary>
    ''' The field is spelled mManagementCompanyID and the property ManagementCompanyId; VB ignores
    ''' case, so both name the same thing.
    ''' </summary>
    Public Property ManagementCompanyId As String
        Get
            Return mManagementCompanyID
        End Get
        Set(value As String)
            mManagementCompanyID = value
        End Set
    End Property

    Private mAssociationId As String
    Public Property AssociationId As String
        Get
            Return mAssociationId
        End Get
        Set(value As String)
            mAssociationId = value
        End Set
    End Property

    Private mMemberId As String
    Public Property MemberId As String
        Get
            Return mMemberId
        End Get
        Set(value As String)
            mMemberId = value
        End Set
    End Property
End Class
