Imports System.Data.OleDb

Namespace Avid

    ''' <summary>
    ''' A partner's cached access token, as GetApPartnerProviderToken returns it and
    ''' SaveApPartnerProviderToken stores it (@PartnerProvider, @Token, @ExpirationDate). The token is
    ''' stored as Base64 of its UTF-8 text, which is how AvidApi reads it back.
    ''' </summary>
    Public Class ApPartnerProviderToken

        Public Property PartnerProvider As String = ""
        ''' <summary>The token as stored (Base64).</summary>
        Public Property Token As String = ""
        Public Property ExpiresAt As DateTime

        Public Sub New(ByVal row As DataRow)
            If row.Table.Columns.Contains("PartnerProvider") Then PartnerProvider = AlmeVo.xNullFunctions.sNull(row("PartnerProvider"))
            Token = AlmeVo.xNullFunctions.sNull(row("Token"))
            ExpiresAt = AlmeVo.xNullFunctions.dNull(row("ExpirationDate"))
        End Sub

        ''' <summary>A token to store: plainToken is kept as Base64 of its UTF-8 text.</summary>
        Public Sub New(ByVal partnerProvider As String, ByVal plainToken As String, ByVal expiresAt As DateTime)
            Me.PartnerProvider = partnerProvider
            Token = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(If(plainToken, "")))
            Me.ExpiresAt = expiresAt
        End Sub

        Public Function LoadDBParams() As OleDbParameter()
            Return New OleDbParameter() {
                AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, PartnerProvider, "@PartnerProvider"),
                AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, Token, "@Token"),
                AlmeVo.BuildParam.BuildParam(OleDbType.Date, ExpiresAt, "@ExpirationDate")
            }
        End Function

    End Class

    ''' <summary>The answer of the Avid authorizations call (an OAuth token response).</summary>
    Public Class AuthorizationResponseModel
        Public Property access_token As String
        Public Property token_type As String
        Public Property expires_in As Integer
    End Class

End Namespace
