Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>The part's own resources (My Project\Resources.resx).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("AP___Invoice_Entry.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CorporateInvoiceTemplate() As String
            Get
                Return ResourceManager.GetString("CorporateInvoiceTemplate")
            End Get
        End Property
    End Module
End Namespace
