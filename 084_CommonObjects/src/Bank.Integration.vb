' Whether the bank is reached through an integration: an advanced banking integration or an
' integration partner is set for it.
Partial Public Class Bank

    Public ReadOnly Property HasIntegration As Boolean
        Get
            Return AdvancedIntegration <> AlmeVo.Enums.AdvancedIntegrationBanks.None OrElse IntegrationPartnerID > 0
        End Get
    End Property

End Class
