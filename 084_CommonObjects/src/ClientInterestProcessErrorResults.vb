' Collects the outcome of an interest process run across clients: the clients run, the clients
' cancelled, and a list of typed errors, each tied to a client. MarkMissingPostingCode records at
' most one posting code error per client.
Imports AlmeVo.Enums

Public Class ClientInterestProcessErrorResults

    ''' <summary>
    ''' Keys and values are untyped; this class only creates these dictionaries, and callers fill
    ''' them.
    ''' </summary>
    Property ClientsRun As Dictionary(Of Object, Object)
    Property CancelledClients As Dictionary(Of Object, Object)
    Property Errors As List(Of ClientInterestProcessErrorResult)

    Public Sub New()
        ClientsRun = New Dictionary(Of Object, Object)
        CancelledClients = New Dictionary(Of Object, Object)
        Errors = New List(Of ClientInterestProcessErrorResult)
    End Sub

    Public ReadOnly Property ErrorCount As Integer
        Get
            Return Errors.Count
        End Get
    End Property

    Public Sub AddError(type As InterestProcessErrorTypes, clientId As Integer, errorText As String, Optional desc As String = "")
        Dim res As New ClientInterestProcessErrorResult With {
            .Type = type,
            .ClientID = clientId,
            .ErrorText = errorText,
            .Desc = desc
        }
        Errors.Add(res)
    End Sub

    Public Sub MarkMissingPostingCode(clientId As Integer)
        ' Client ID 0 is ignored, and a second call for client 12 adds nothing once a PostingCode
        ' error for client 12 exists.
        If clientId <> 0 AndAlso Not Errors.Exists(Function(res) res.Type = InterestProcessErrorTypes.PostingCode And res.ClientID = clientId) Then
            AddError(InterestProcessErrorTypes.PostingCode, clientId, "No Posting Code selected for Interest Process.")
        End If
    End Sub
End Class
