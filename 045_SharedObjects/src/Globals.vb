' Exposes the shared closing settings and creates a default instance on first read, so the getter
' never returns Nothing.
Partial Public Module Globals
    Public Property CCSettings() As ClientClosingSettings
        Get
            If mClientClosingSettings Is Nothing Then mClientClosingSettings = New ClientClosingSettings
            Return mClientClosingSettings
        End Get
        Set(ByVal value As ClientClosingSettings)
            mClientClosingSettings = value
        End Set
    End Property
End Module
