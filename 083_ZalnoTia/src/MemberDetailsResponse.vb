''' <summary>
''' Adds a list of member detail records to APIResponse; nothing creates the list, so it stays
''' Nothing until someone assigns it.
''' </summary>
Public Class MemberDetailsResponse
    Inherits APIResponse

    Private mMemberDetailsRecords As List(Of MemberDetailsRecord)

    Public Property MemberDetailsRecords As List(Of MemberDetailsRecord)
        Get
            Return mMemberDetailsRecords
        End Get
        Set(value As List(Of MemberDetailsRecord))
            mMemberDetailsRecords = value
        End Set
    End Property

End Class
