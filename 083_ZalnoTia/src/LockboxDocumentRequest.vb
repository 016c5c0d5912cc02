''' <summary>
''' Identifies one lockbox document by ID, plus management company, association and member.
''' </summary>
Public Class LockboxDocumentRequest
    Public Property DocumentID As Long
    Public Property ManagementCompanyID As String
    Public Property AssociationID As String
    Public Property MemberID As String
End Class
